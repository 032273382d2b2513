Partial Class Report_Builder
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Report_Builder))
        Me.pnlTitle = New System.Windows.Forms.Panel()
        Me.tblReportType = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdSystemLog = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdMKT = New System.Windows.Forms.Button()
        Me.cmdLevel3 = New System.Windows.Forms.Button()
        Me.cmdLevel2 = New System.Windows.Forms.Button()
        Me.cmdESignatureLog = New System.Windows.Forms.Button()
        Me.cmdShiftReport = New System.Windows.Forms.Button()
        Me.cmdDataLogReport = New System.Windows.Forms.Button()
        Me.cmdBatchReport = New System.Windows.Forms.Button()
        Me.cmdAlarmReport = New System.Windows.Forms.Button()
        Me.cmdAuditReport = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdBatchDateChange = New System.Windows.Forms.Button()
        Me.cmdRMGInterval = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblConnectionTitle = New System.Windows.Forms.Label()
        Me.tmrFocus = New System.Windows.Forms.Timer(Me.components)
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.tblControls = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlLN = New System.Windows.Forms.Panel()
        Me.cmdSearchLotNo = New System.Windows.Forms.Button()
        Me.lblLN = New System.Windows.Forms.Label()
        Me.cmbLN = New System.Windows.Forms.ComboBox()
        Me.txtLN = New System.Windows.Forms.TextBox()
        Me.pnlAF5 = New System.Windows.Forms.Panel()
        Me.lblAF5 = New System.Windows.Forms.Label()
        Me.cmbAF5 = New System.Windows.Forms.ComboBox()
        Me.txtAF5 = New System.Windows.Forms.TextBox()
        Me.pnlAF4 = New System.Windows.Forms.Panel()
        Me.lblAF4 = New System.Windows.Forms.Label()
        Me.cmbAF4 = New System.Windows.Forms.ComboBox()
        Me.txtAF4 = New System.Windows.Forms.TextBox()
        Me.pnlTAGS = New System.Windows.Forms.Panel()
        Me.txtTAGS = New System.Windows.Forms.TextBox()
        Me.lblTAGS = New System.Windows.Forms.Label()
        Me.pnlAF3 = New System.Windows.Forms.Panel()
        Me.cmbAF3 = New System.Windows.Forms.ComboBox()
        Me.txtAF3 = New System.Windows.Forms.TextBox()
        Me.lblAF3 = New System.Windows.Forms.Label()
        Me.pnlAF2 = New System.Windows.Forms.Panel()
        Me.cmbAF2 = New System.Windows.Forms.ComboBox()
        Me.txtAF2 = New System.Windows.Forms.TextBox()
        Me.lblAF2 = New System.Windows.Forms.Label()
        Me.pnlAF1 = New System.Windows.Forms.Panel()
        Me.txtAF1 = New System.Windows.Forms.TextBox()
        Me.lblAF1 = New System.Windows.Forms.Label()
        Me.cmbAF1 = New System.Windows.Forms.ComboBox()
        Me.pnlSU = New System.Windows.Forms.Panel()
        Me.lblSU = New System.Windows.Forms.Label()
        Me.cmbSU = New System.Windows.Forms.ComboBox()
        Me.pnlTBLT = New System.Windows.Forms.Panel()
        Me.txtTBLT = New System.Windows.Forms.TextBox()
        Me.lblTBLT = New System.Windows.Forms.Label()
        Me.pnlButton = New System.Windows.Forms.Panel()
        Me.btnReport = New System.Windows.Forms.Button()
        Me.pnlLI = New System.Windows.Forms.Panel()
        Me.pnlMinSec = New System.Windows.Forms.Panel()
        Me.optSec = New System.Windows.Forms.RadioButton()
        Me.optMins = New System.Windows.Forms.RadioButton()
        Me.lblLI = New System.Windows.Forms.Label()
        Me.cmbLI = New System.Windows.Forms.ComboBox()
        Me.lblMinSec = New System.Windows.Forms.Label()
        Me.pnlST = New System.Windows.Forms.Panel()
        Me.lblST = New System.Windows.Forms.Label()
        Me.lblET = New System.Windows.Forms.Label()
        Me.dtpET = New System.Windows.Forms.Label()
        Me.dtpED = New System.Windows.Forms.DateTimePicker()
        Me.dtpST = New System.Windows.Forms.Label()
        Me.dtpSD = New System.Windows.Forms.DateTimePicker()
        Me.pnlPR = New System.Windows.Forms.Panel()
        Me.lblPR = New System.Windows.Forms.Label()
        Me.cmbPR = New System.Windows.Forms.ComboBox()
        Me.pnlU = New System.Windows.Forms.Panel()
        Me.lblU = New System.Windows.Forms.Label()
        Me.cmbU = New System.Windows.Forms.ComboBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.pnlFD = New System.Windows.Forms.Panel()
        Me.lblFD = New System.Windows.Forms.Label()
        Me.lblTD = New System.Windows.Forms.Label()
        Me.dtpTD = New System.Windows.Forms.DateTimePicker()
        Me.dtpFD = New System.Windows.Forms.DateTimePicker()
        Me.pnlRN = New System.Windows.Forms.Panel()
        Me.chkGraph = New System.Windows.Forms.CheckBox()
        Me.lblRN = New System.Windows.Forms.Label()
        Me.chkDataLog = New System.Windows.Forms.CheckBox()
        Me.cmbRN = New System.Windows.Forms.ComboBox()
        Me.pnlBS = New System.Windows.Forms.Panel()
        Me.txtBS = New System.Windows.Forms.TextBox()
        Me.lblBS = New System.Windows.Forms.Label()
        Me.pnlCF = New System.Windows.Forms.Panel()
        Me.cmbCF = New System.Windows.Forms.ComboBox()
        Me.lblCF = New System.Windows.Forms.Label()
        Me.pnlBHN = New System.Windows.Forms.Panel()
        Me.cmdSearchBatch = New System.Windows.Forms.Button()
        Me.lblBHN = New System.Windows.Forms.Label()
        Me.cmbBHN = New System.Windows.Forms.ComboBox()
        Me.txtBHN = New System.Windows.Forms.TextBox()
        Me.pnlSH = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblSH = New System.Windows.Forms.Label()
        Me.cmbSH = New System.Windows.Forms.ComboBox()
        Me.pnlReportTypeTitle = New System.Windows.Forms.Panel()
        Me.lblCurrentUser = New System.Windows.Forms.Label()
        Me.lblReportTypeTitle = New System.Windows.Forms.Label()
        Me.pnlNoSelection = New System.Windows.Forms.Panel()
        Me.pnlLogo = New System.Windows.Forms.Panel()
        Me.tblHeader = New System.Windows.Forms.TableLayoutPanel()
        Me.picLeftLogo = New System.Windows.Forms.PictureBox()
        Me.picRightLogo = New System.Windows.Forms.PictureBox()
        Me.lblCompanyName = New System.Windows.Forms.Label()
        Me.btnSelectTag = New System.Windows.Forms.Button()
        Me.lbltxtTagCount = New System.Windows.Forms.Label()
        Me.cmbTAGS = New LordaLia.EvteVia_CheckedComboBox.CheckedComboBox()
        Me.cmbTBLT = New LordaLia.EvteVia_CheckedComboBox.CheckedComboBox()
        Me.pnlTitle.SuspendLayout()
        Me.tblReportType.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.tblControls.SuspendLayout()
        Me.pnlLN.SuspendLayout()
        Me.pnlAF5.SuspendLayout()
        Me.pnlAF4.SuspendLayout()
        Me.pnlTAGS.SuspendLayout()
        Me.pnlAF3.SuspendLayout()
        Me.pnlAF2.SuspendLayout()
        Me.pnlAF1.SuspendLayout()
        Me.pnlSU.SuspendLayout()
        Me.pnlTBLT.SuspendLayout()
        Me.pnlButton.SuspendLayout()
        Me.pnlLI.SuspendLayout()
        Me.pnlMinSec.SuspendLayout()
        Me.pnlST.SuspendLayout()
        Me.pnlPR.SuspendLayout()
        Me.pnlU.SuspendLayout()
        Me.pnlFD.SuspendLayout()
        Me.pnlRN.SuspendLayout()
        Me.pnlBS.SuspendLayout()
        Me.pnlBHN.SuspendLayout()
        Me.pnlSH.SuspendLayout()
        Me.pnlReportTypeTitle.SuspendLayout()
        Me.pnlLogo.SuspendLayout()
        Me.tblHeader.SuspendLayout()
        CType(Me.picLeftLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRightLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTitle
        '
        Me.pnlTitle.BackColor = System.Drawing.Color.Transparent
        Me.pnlTitle.Controls.Add(Me.tblReportType)
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlTitle.Location = New System.Drawing.Point(0, 92)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(182, 657)
        Me.pnlTitle.TabIndex = 75
        '
        'tblReportType
        '
        Me.tblReportType.BackColor = System.Drawing.Color.Transparent
        Me.tblReportType.ColumnCount = 1
        Me.tblReportType.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblReportType.Controls.Add(Me.cmdSystemLog, 0, 9)
        Me.tblReportType.Controls.Add(Me.cmdClose, 0, 10)
        Me.tblReportType.Controls.Add(Me.cmdMKT, 0, 5)
        Me.tblReportType.Controls.Add(Me.cmdLevel3, 0, 8)
        Me.tblReportType.Controls.Add(Me.cmdLevel2, 0, 7)
        Me.tblReportType.Controls.Add(Me.cmdESignatureLog, 0, 6)
        Me.tblReportType.Controls.Add(Me.cmdShiftReport, 0, 4)
        Me.tblReportType.Controls.Add(Me.cmdDataLogReport, 0, 3)
        Me.tblReportType.Controls.Add(Me.cmdBatchReport, 0, 2)
        Me.tblReportType.Controls.Add(Me.cmdAlarmReport, 0, 0)
        Me.tblReportType.Controls.Add(Me.cmdAuditReport, 0, 1)
        Me.tblReportType.Dock = System.Windows.Forms.DockStyle.Left
        Me.tblReportType.Location = New System.Drawing.Point(0, 0)
        Me.tblReportType.Margin = New System.Windows.Forms.Padding(2)
        Me.tblReportType.Name = "tblReportType"
        Me.tblReportType.RowCount = 11
        Me.tblReportType.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblReportType.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblReportType.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblReportType.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblReportType.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblReportType.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblReportType.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblReportType.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblReportType.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblReportType.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblReportType.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblReportType.Size = New System.Drawing.Size(179, 657)
        Me.tblReportType.TabIndex = 1
        '
        'cmdSystemLog
        '
        Me.cmdSystemLog.BackColor = System.Drawing.Color.Transparent
        Me.cmdSystemLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSystemLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdSystemLog.FlatAppearance.BorderSize = 0
        Me.cmdSystemLog.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSystemLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSystemLog.ForeColor = System.Drawing.Color.White
        Me.cmdSystemLog.Image = CType(resources.GetObject("cmdSystemLog.Image"), System.Drawing.Image)
        Me.cmdSystemLog.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdSystemLog.Location = New System.Drawing.Point(3, 434)
        Me.cmdSystemLog.Name = "cmdSystemLog"
        Me.cmdSystemLog.Size = New System.Drawing.Size(173, 37)
        Me.cmdSystemLog.TabIndex = 223
        Me.cmdSystemLog.Tag = "AAU"
        Me.cmdSystemLog.Text = "Applicaiton Log"
        Me.cmdSystemLog.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.cmdSystemLog, "APPLICATION LOG")
        Me.cmdSystemLog.UseVisualStyleBackColor = False
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.Transparent
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdClose.FlatAppearance.BorderSize = 0
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.White
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdClose.Location = New System.Drawing.Point(3, 477)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(173, 37)
        Me.cmdClose.TabIndex = 85
        Me.cmdClose.Tag = ""
        Me.cmdClose.Text = "Close"
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.cmdClose, "CLOSE APPLICATION")
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'cmdMKT
        '
        Me.cmdMKT.BackColor = System.Drawing.Color.Transparent
        Me.cmdMKT.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMKT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdMKT.FlatAppearance.BorderSize = 0
        Me.cmdMKT.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMKT.ForeColor = System.Drawing.Color.White
        Me.cmdMKT.Image = CType(resources.GetObject("cmdMKT.Image"), System.Drawing.Image)
        Me.cmdMKT.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdMKT.Location = New System.Drawing.Point(3, 228)
        Me.cmdMKT.Name = "cmdMKT"
        Me.cmdMKT.Size = New System.Drawing.Size(173, 65)
        Me.cmdMKT.TabIndex = 88
        Me.cmdMKT.Tag = "MKT"
        Me.cmdMKT.Text = "&MKT Report"
        Me.cmdMKT.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.cmdMKT, "MKT REPORT")
        Me.cmdMKT.UseVisualStyleBackColor = False
        '
        'cmdLevel3
        '
        Me.cmdLevel3.BackColor = System.Drawing.Color.Transparent
        Me.cmdLevel3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdLevel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdLevel3.FlatAppearance.BorderSize = 0
        Me.cmdLevel3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdLevel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLevel3.ForeColor = System.Drawing.Color.White
        Me.cmdLevel3.Image = CType(resources.GetObject("cmdLevel3.Image"), System.Drawing.Image)
        Me.cmdLevel3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdLevel3.Location = New System.Drawing.Point(3, 389)
        Me.cmdLevel3.Name = "cmdLevel3"
        Me.cmdLevel3.Size = New System.Drawing.Size(173, 39)
        Me.cmdLevel3.TabIndex = 83
        Me.cmdLevel3.Tag = "3"
        Me.cmdLevel3.Text = "Pending Level 3"
        Me.cmdLevel3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.cmdLevel3, "E-SIGNATURE LEVEL 3")
        Me.cmdLevel3.UseVisualStyleBackColor = False
        '
        'cmdLevel2
        '
        Me.cmdLevel2.BackColor = System.Drawing.Color.Transparent
        Me.cmdLevel2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdLevel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdLevel2.FlatAppearance.BorderSize = 0
        Me.cmdLevel2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdLevel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLevel2.ForeColor = System.Drawing.Color.White
        Me.cmdLevel2.Image = CType(resources.GetObject("cmdLevel2.Image"), System.Drawing.Image)
        Me.cmdLevel2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdLevel2.Location = New System.Drawing.Point(3, 344)
        Me.cmdLevel2.Name = "cmdLevel2"
        Me.cmdLevel2.Size = New System.Drawing.Size(173, 39)
        Me.cmdLevel2.TabIndex = 82
        Me.cmdLevel2.Tag = "2"
        Me.cmdLevel2.Text = "Pending Level 2"
        Me.cmdLevel2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.cmdLevel2, "E-SIGNATURE LEVEL 2")
        Me.cmdLevel2.UseVisualStyleBackColor = False
        '
        'cmdESignatureLog
        '
        Me.cmdESignatureLog.BackColor = System.Drawing.Color.Transparent
        Me.cmdESignatureLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdESignatureLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdESignatureLog.FlatAppearance.BorderSize = 0
        Me.cmdESignatureLog.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdESignatureLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdESignatureLog.ForeColor = System.Drawing.Color.White
        Me.cmdESignatureLog.Image = CType(resources.GetObject("cmdESignatureLog.Image"), System.Drawing.Image)
        Me.cmdESignatureLog.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdESignatureLog.Location = New System.Drawing.Point(3, 299)
        Me.cmdESignatureLog.Name = "cmdESignatureLog"
        Me.cmdESignatureLog.Size = New System.Drawing.Size(173, 39)
        Me.cmdESignatureLog.TabIndex = 81
        Me.cmdESignatureLog.Tag = "1"
        Me.cmdESignatureLog.Text = "E-Signature Log"
        Me.cmdESignatureLog.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.cmdESignatureLog, "DATA LOG")
        Me.cmdESignatureLog.UseVisualStyleBackColor = False
        '
        'cmdShiftReport
        '
        Me.cmdShiftReport.BackColor = System.Drawing.Color.Transparent
        Me.cmdShiftReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdShiftReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdShiftReport.FlatAppearance.BorderSize = 0
        Me.cmdShiftReport.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdShiftReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShiftReport.ForeColor = System.Drawing.Color.White
        Me.cmdShiftReport.Image = CType(resources.GetObject("cmdShiftReport.Image"), System.Drawing.Image)
        Me.cmdShiftReport.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdShiftReport.Location = New System.Drawing.Point(3, 183)
        Me.cmdShiftReport.Name = "cmdShiftReport"
        Me.cmdShiftReport.Size = New System.Drawing.Size(173, 39)
        Me.cmdShiftReport.TabIndex = 80
        Me.cmdShiftReport.Tag = "SH"
        Me.cmdShiftReport.Text = "&Shift Report"
        Me.cmdShiftReport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.cmdShiftReport, "SHIFT REPORT")
        Me.cmdShiftReport.UseVisualStyleBackColor = False
        '
        'cmdDataLogReport
        '
        Me.cmdDataLogReport.BackColor = System.Drawing.Color.Transparent
        Me.cmdDataLogReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdDataLogReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdDataLogReport.FlatAppearance.BorderSize = 0
        Me.cmdDataLogReport.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdDataLogReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDataLogReport.ForeColor = System.Drawing.Color.White
        Me.cmdDataLogReport.Image = CType(resources.GetObject("cmdDataLogReport.Image"), System.Drawing.Image)
        Me.cmdDataLogReport.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdDataLogReport.Location = New System.Drawing.Point(3, 138)
        Me.cmdDataLogReport.Name = "cmdDataLogReport"
        Me.cmdDataLogReport.Size = New System.Drawing.Size(173, 39)
        Me.cmdDataLogReport.TabIndex = 79
        Me.cmdDataLogReport.Tag = "DL"
        Me.cmdDataLogReport.Text = "Data Log Report"
        Me.cmdDataLogReport.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdDataLogReport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.cmdDataLogReport, "DATA LOG")
        Me.cmdDataLogReport.UseVisualStyleBackColor = False
        '
        'cmdBatchReport
        '
        Me.cmdBatchReport.BackColor = System.Drawing.Color.Transparent
        Me.cmdBatchReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdBatchReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdBatchReport.FlatAppearance.BorderSize = 0
        Me.cmdBatchReport.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdBatchReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBatchReport.ForeColor = System.Drawing.Color.White
        Me.cmdBatchReport.Image = CType(resources.GetObject("cmdBatchReport.Image"), System.Drawing.Image)
        Me.cmdBatchReport.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdBatchReport.Location = New System.Drawing.Point(3, 93)
        Me.cmdBatchReport.Name = "cmdBatchReport"
        Me.cmdBatchReport.Size = New System.Drawing.Size(173, 39)
        Me.cmdBatchReport.TabIndex = 5
        Me.cmdBatchReport.Tag = "BH"
        Me.cmdBatchReport.Text = "Batch Report"
        Me.cmdBatchReport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.cmdBatchReport, "DATA LOG")
        Me.cmdBatchReport.UseVisualStyleBackColor = False
        '
        'cmdAlarmReport
        '
        Me.cmdAlarmReport.BackColor = System.Drawing.Color.Transparent
        Me.cmdAlarmReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdAlarmReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdAlarmReport.FlatAppearance.BorderSize = 0
        Me.cmdAlarmReport.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAlarmReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAlarmReport.ForeColor = System.Drawing.Color.White
        Me.cmdAlarmReport.Image = CType(resources.GetObject("cmdAlarmReport.Image"), System.Drawing.Image)
        Me.cmdAlarmReport.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAlarmReport.Location = New System.Drawing.Point(3, 3)
        Me.cmdAlarmReport.Name = "cmdAlarmReport"
        Me.cmdAlarmReport.Size = New System.Drawing.Size(173, 39)
        Me.cmdAlarmReport.TabIndex = 1
        Me.cmdAlarmReport.Tag = "AL"
        Me.cmdAlarmReport.Text = "Alarm Report"
        Me.cmdAlarmReport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.cmdAlarmReport, "DATA LOG")
        Me.cmdAlarmReport.UseVisualStyleBackColor = False
        '
        'cmdAuditReport
        '
        Me.cmdAuditReport.BackColor = System.Drawing.Color.Transparent
        Me.cmdAuditReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdAuditReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdAuditReport.FlatAppearance.BorderSize = 0
        Me.cmdAuditReport.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAuditReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAuditReport.ForeColor = System.Drawing.Color.White
        Me.cmdAuditReport.Image = CType(resources.GetObject("cmdAuditReport.Image"), System.Drawing.Image)
        Me.cmdAuditReport.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAuditReport.Location = New System.Drawing.Point(3, 48)
        Me.cmdAuditReport.Name = "cmdAuditReport"
        Me.cmdAuditReport.Size = New System.Drawing.Size(173, 39)
        Me.cmdAuditReport.TabIndex = 2
        Me.cmdAuditReport.Tag = "AU"
        Me.cmdAuditReport.Text = "Audit Report"
        Me.cmdAuditReport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.cmdAuditReport, "DATA LOG")
        Me.cmdAuditReport.UseVisualStyleBackColor = False
        '
        'cmdBatchDateChange
        '
        Me.cmdBatchDateChange.BackColor = System.Drawing.Color.Transparent
        Me.cmdBatchDateChange.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdBatchDateChange.FlatAppearance.BorderSize = 0
        Me.cmdBatchDateChange.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdBatchDateChange.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBatchDateChange.ForeColor = System.Drawing.Color.White
        Me.cmdBatchDateChange.Image = CType(resources.GetObject("cmdBatchDateChange.Image"), System.Drawing.Image)
        Me.cmdBatchDateChange.Location = New System.Drawing.Point(815, 3)
        Me.cmdBatchDateChange.Name = "cmdBatchDateChange"
        Me.cmdBatchDateChange.Size = New System.Drawing.Size(56, 37)
        Me.cmdBatchDateChange.TabIndex = 231
        Me.cmdBatchDateChange.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdBatchDateChange.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdBatchDateChange, "Set Process Time Interval")
        Me.cmdBatchDateChange.UseVisualStyleBackColor = False
        Me.cmdBatchDateChange.Visible = False
        '
        'cmdRMGInterval
        '
        Me.cmdRMGInterval.BackColor = System.Drawing.Color.Transparent
        Me.cmdRMGInterval.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdRMGInterval.FlatAppearance.BorderSize = 0
        Me.cmdRMGInterval.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRMGInterval.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRMGInterval.ForeColor = System.Drawing.Color.White
        Me.cmdRMGInterval.Image = CType(resources.GetObject("cmdRMGInterval.Image"), System.Drawing.Image)
        Me.cmdRMGInterval.Location = New System.Drawing.Point(523, 3)
        Me.cmdRMGInterval.Name = "cmdRMGInterval"
        Me.cmdRMGInterval.Size = New System.Drawing.Size(56, 37)
        Me.cmdRMGInterval.TabIndex = 232
        Me.cmdRMGInterval.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdRMGInterval.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdRMGInterval, "Modify Batch Time")
        Me.cmdRMGInterval.UseVisualStyleBackColor = False
        Me.cmdRMGInterval.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'lblConnectionTitle
        '
        Me.lblConnectionTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblConnectionTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnectionTitle.ForeColor = System.Drawing.Color.White
        Me.lblConnectionTitle.Image = CType(resources.GetObject("lblConnectionTitle.Image"), System.Drawing.Image)
        Me.lblConnectionTitle.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblConnectionTitle.Location = New System.Drawing.Point(8, 1)
        Me.lblConnectionTitle.Name = "lblConnectionTitle"
        Me.lblConnectionTitle.Size = New System.Drawing.Size(150, 33)
        Me.lblConnectionTitle.TabIndex = 0
        Me.lblConnectionTitle.Text = "AUTOCLAVE SELECTION"
        Me.lblConnectionTitle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlMain
        '
        Me.pnlMain.AutoScroll = True
        Me.pnlMain.Controls.Add(Me.tblControls)
        Me.pnlMain.Controls.Add(Me.pnlReportTypeTitle)
        Me.pnlMain.Controls.Add(Me.pnlNoSelection)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMain.Location = New System.Drawing.Point(182, 92)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(962, 763)
        Me.pnlMain.TabIndex = 76
        '
        'tblControls
        '
        Me.tblControls.AutoScroll = True
        Me.tblControls.ColumnCount = 1
        Me.tblControls.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblControls.Controls.Add(Me.pnlLN, 0, 6)
        Me.tblControls.Controls.Add(Me.pnlAF5, 0, 18)
        Me.tblControls.Controls.Add(Me.pnlAF4, 0, 17)
        Me.tblControls.Controls.Add(Me.pnlTAGS, 0, 8)
        Me.tblControls.Controls.Add(Me.pnlAF3, 0, 16)
        Me.tblControls.Controls.Add(Me.pnlAF2, 0, 15)
        Me.tblControls.Controls.Add(Me.pnlAF1, 0, 14)
        Me.tblControls.Controls.Add(Me.pnlSU, 0, 2)
        Me.tblControls.Controls.Add(Me.pnlTBLT, 0, 10)
        Me.tblControls.Controls.Add(Me.pnlButton, 0, 20)
        Me.tblControls.Controls.Add(Me.pnlLI, 0, 19)
        Me.tblControls.Controls.Add(Me.pnlST, 0, 9)
        Me.tblControls.Controls.Add(Me.pnlPR, 0, 3)
        Me.tblControls.Controls.Add(Me.pnlU, 0, 1)
        Me.tblControls.Controls.Add(Me.pnlFD, 0, 0)
        Me.tblControls.Controls.Add(Me.pnlRN, 0, 4)
        Me.tblControls.Controls.Add(Me.pnlBS, 0, 11)
        Me.tblControls.Controls.Add(Me.pnlCF, 0, 12)
        Me.tblControls.Controls.Add(Me.pnlBHN, 0, 5)
        Me.tblControls.Controls.Add(Me.pnlSH, 0, 7)
        Me.tblControls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblControls.Location = New System.Drawing.Point(0, 41)
        Me.tblControls.Margin = New System.Windows.Forms.Padding(2)
        Me.tblControls.Name = "tblControls"
        Me.tblControls.Padding = New System.Windows.Forms.Padding(4)
        Me.tblControls.RowCount = 21
        Me.tblControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblControls.Size = New System.Drawing.Size(962, 722)
        Me.tblControls.TabIndex = 81
        Me.tblControls.Visible = False
        '
        'pnlLN
        '
        Me.pnlLN.Controls.Add(Me.cmdSearchLotNo)
        Me.pnlLN.Controls.Add(Me.lblLN)
        Me.pnlLN.Controls.Add(Me.cmbLN)
        Me.pnlLN.Controls.Add(Me.txtLN)
        Me.pnlLN.Location = New System.Drawing.Point(7, 297)
        Me.pnlLN.Name = "pnlLN"
        Me.pnlLN.Size = New System.Drawing.Size(773, 43)
        Me.pnlLN.TabIndex = 91
        '
        'cmdSearchLotNo
        '
        Me.cmdSearchLotNo.BackColor = System.Drawing.Color.Transparent
        Me.cmdSearchLotNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSearchLotNo.FlatAppearance.BorderSize = 0
        Me.cmdSearchLotNo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSearchLotNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearchLotNo.ForeColor = System.Drawing.Color.White
        Me.cmdSearchLotNo.Image = CType(resources.GetObject("cmdSearchLotNo.Image"), System.Drawing.Image)
        Me.cmdSearchLotNo.Location = New System.Drawing.Point(523, 5)
        Me.cmdSearchLotNo.Name = "cmdSearchLotNo"
        Me.cmdSearchLotNo.Size = New System.Drawing.Size(56, 35)
        Me.cmdSearchLotNo.TabIndex = 1
        Me.cmdSearchLotNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSearchLotNo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSearchLotNo.UseVisualStyleBackColor = False
        '
        'lblLN
        '
        Me.lblLN.BackColor = System.Drawing.Color.Transparent
        Me.lblLN.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLN.ForeColor = System.Drawing.Color.Black
        Me.lblLN.Image = CType(resources.GetObject("lblLN.Image"), System.Drawing.Image)
        Me.lblLN.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblLN.Location = New System.Drawing.Point(1, 3)
        Me.lblLN.Name = "lblLN"
        Me.lblLN.Size = New System.Drawing.Size(206, 30)
        Me.lblLN.TabIndex = 222
        Me.lblLN.Text = "Lot No"
        Me.lblLN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbLN
        '
        Me.cmbLN.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbLN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLN.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLN.FormattingEnabled = True
        Me.cmbLN.Location = New System.Drawing.Point(213, 6)
        Me.cmbLN.Name = "cmbLN"
        Me.cmbLN.Size = New System.Drawing.Size(301, 28)
        Me.cmbLN.TabIndex = 0
        '
        'txtLN
        '
        Me.txtLN.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtLN.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLN.Location = New System.Drawing.Point(213, 7)
        Me.txtLN.MaxLength = 200
        Me.txtLN.Multiline = True
        Me.txtLN.Name = "txtLN"
        Me.txtLN.Size = New System.Drawing.Size(300, 25)
        Me.txtLN.TabIndex = 230
        '
        'pnlAF5
        '
        Me.pnlAF5.Controls.Add(Me.lblAF5)
        Me.pnlAF5.Controls.Add(Me.cmbAF5)
        Me.pnlAF5.Controls.Add(Me.txtAF5)
        Me.pnlAF5.Location = New System.Drawing.Point(7, 785)
        Me.pnlAF5.Name = "pnlAF5"
        Me.pnlAF5.Size = New System.Drawing.Size(773, 43)
        Me.pnlAF5.TabIndex = 96
        '
        'lblAF5
        '
        Me.lblAF5.BackColor = System.Drawing.Color.Transparent
        Me.lblAF5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAF5.ForeColor = System.Drawing.Color.Black
        Me.lblAF5.Image = CType(resources.GetObject("lblAF5.Image"), System.Drawing.Image)
        Me.lblAF5.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAF5.Location = New System.Drawing.Point(1, 6)
        Me.lblAF5.Name = "lblAF5"
        Me.lblAF5.Size = New System.Drawing.Size(206, 30)
        Me.lblAF5.TabIndex = 230
        Me.lblAF5.Text = "Add On"
        Me.lblAF5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbAF5
        '
        Me.cmbAF5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbAF5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAF5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAF5.FormattingEnabled = True
        Me.cmbAF5.Location = New System.Drawing.Point(213, 9)
        Me.cmbAF5.Name = "cmbAF5"
        Me.cmbAF5.Size = New System.Drawing.Size(552, 28)
        Me.cmbAF5.TabIndex = 98
        Me.cmbAF5.Visible = False
        '
        'txtAF5
        '
        Me.txtAF5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtAF5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAF5.Location = New System.Drawing.Point(213, 9)
        Me.txtAF5.MaxLength = 200
        Me.txtAF5.Multiline = True
        Me.txtAF5.Name = "txtAF5"
        Me.txtAF5.Size = New System.Drawing.Size(552, 32)
        Me.txtAF5.TabIndex = 229
        '
        'pnlAF4
        '
        Me.pnlAF4.Controls.Add(Me.lblAF4)
        Me.pnlAF4.Controls.Add(Me.cmbAF4)
        Me.pnlAF4.Controls.Add(Me.txtAF4)
        Me.pnlAF4.Location = New System.Drawing.Point(7, 736)
        Me.pnlAF4.Name = "pnlAF4"
        Me.pnlAF4.Size = New System.Drawing.Size(773, 43)
        Me.pnlAF4.TabIndex = 96
        '
        'lblAF4
        '
        Me.lblAF4.BackColor = System.Drawing.Color.Transparent
        Me.lblAF4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAF4.ForeColor = System.Drawing.Color.Black
        Me.lblAF4.Image = CType(resources.GetObject("lblAF4.Image"), System.Drawing.Image)
        Me.lblAF4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAF4.Location = New System.Drawing.Point(1, 6)
        Me.lblAF4.Name = "lblAF4"
        Me.lblAF4.Size = New System.Drawing.Size(206, 30)
        Me.lblAF4.TabIndex = 230
        Me.lblAF4.Text = "Add On"
        Me.lblAF4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbAF4
        '
        Me.cmbAF4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbAF4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAF4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAF4.FormattingEnabled = True
        Me.cmbAF4.Location = New System.Drawing.Point(212, 13)
        Me.cmbAF4.Name = "cmbAF4"
        Me.cmbAF4.Size = New System.Drawing.Size(552, 28)
        Me.cmbAF4.TabIndex = 98
        Me.cmbAF4.Visible = False
        '
        'txtAF4
        '
        Me.txtAF4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtAF4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAF4.Location = New System.Drawing.Point(213, 9)
        Me.txtAF4.MaxLength = 200
        Me.txtAF4.Multiline = True
        Me.txtAF4.Name = "txtAF4"
        Me.txtAF4.Size = New System.Drawing.Size(552, 32)
        Me.txtAF4.TabIndex = 229
        '
        'pnlTAGS
        '
        Me.pnlTAGS.Controls.Add(Me.lbltxtTagCount)
        Me.pnlTAGS.Controls.Add(Me.btnSelectTag)
        Me.pnlTAGS.Controls.Add(Me.txtTAGS)
        Me.pnlTAGS.Controls.Add(Me.cmbTAGS)
        Me.pnlTAGS.Controls.Add(Me.lblTAGS)
        Me.pnlTAGS.Location = New System.Drawing.Point(7, 395)
        Me.pnlTAGS.Name = "pnlTAGS"
        Me.pnlTAGS.Size = New System.Drawing.Size(773, 42)
        Me.pnlTAGS.TabIndex = 88
        '
        'txtTAGS
        '
        Me.txtTAGS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtTAGS.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTAGS.Location = New System.Drawing.Point(688, 9)
        Me.txtTAGS.MaxLength = 15
        Me.txtTAGS.Name = "txtTAGS"
        Me.txtTAGS.Size = New System.Drawing.Size(105, 26)
        Me.txtTAGS.TabIndex = 233
        Me.txtTAGS.Visible = False
        '
        'lblTAGS
        '
        Me.lblTAGS.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTAGS.ForeColor = System.Drawing.Color.Black
        Me.lblTAGS.Image = CType(resources.GetObject("lblTAGS.Image"), System.Drawing.Image)
        Me.lblTAGS.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTAGS.Location = New System.Drawing.Point(1, 3)
        Me.lblTAGS.Name = "lblTAGS"
        Me.lblTAGS.Size = New System.Drawing.Size(206, 30)
        Me.lblTAGS.TabIndex = 220
        Me.lblTAGS.Text = "Report Parameters"
        Me.lblTAGS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlAF3
        '
        Me.pnlAF3.Controls.Add(Me.cmbAF3)
        Me.pnlAF3.Controls.Add(Me.txtAF3)
        Me.pnlAF3.Controls.Add(Me.lblAF3)
        Me.pnlAF3.Location = New System.Drawing.Point(7, 687)
        Me.pnlAF3.Name = "pnlAF3"
        Me.pnlAF3.Size = New System.Drawing.Size(773, 43)
        Me.pnlAF3.TabIndex = 95
        '
        'cmbAF3
        '
        Me.cmbAF3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbAF3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAF3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAF3.FormattingEnabled = True
        Me.cmbAF3.Location = New System.Drawing.Point(212, 13)
        Me.cmbAF3.Name = "cmbAF3"
        Me.cmbAF3.Size = New System.Drawing.Size(552, 28)
        Me.cmbAF3.TabIndex = 98
        Me.cmbAF3.Visible = False
        '
        'txtAF3
        '
        Me.txtAF3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtAF3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAF3.Location = New System.Drawing.Point(213, 9)
        Me.txtAF3.MaxLength = 200
        Me.txtAF3.Multiline = True
        Me.txtAF3.Name = "txtAF3"
        Me.txtAF3.Size = New System.Drawing.Size(552, 32)
        Me.txtAF3.TabIndex = 229
        '
        'lblAF3
        '
        Me.lblAF3.BackColor = System.Drawing.Color.Transparent
        Me.lblAF3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAF3.ForeColor = System.Drawing.Color.Black
        Me.lblAF3.Image = CType(resources.GetObject("lblAF3.Image"), System.Drawing.Image)
        Me.lblAF3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAF3.Location = New System.Drawing.Point(1, 6)
        Me.lblAF3.Name = "lblAF3"
        Me.lblAF3.Size = New System.Drawing.Size(206, 30)
        Me.lblAF3.TabIndex = 230
        Me.lblAF3.Text = "Add On"
        Me.lblAF3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlAF2
        '
        Me.pnlAF2.Controls.Add(Me.cmbAF2)
        Me.pnlAF2.Controls.Add(Me.txtAF2)
        Me.pnlAF2.Controls.Add(Me.lblAF2)
        Me.pnlAF2.Location = New System.Drawing.Point(7, 638)
        Me.pnlAF2.Name = "pnlAF2"
        Me.pnlAF2.Size = New System.Drawing.Size(773, 43)
        Me.pnlAF2.TabIndex = 94
        '
        'cmbAF2
        '
        Me.cmbAF2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbAF2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAF2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAF2.FormattingEnabled = True
        Me.cmbAF2.Location = New System.Drawing.Point(212, 10)
        Me.cmbAF2.Name = "cmbAF2"
        Me.cmbAF2.Size = New System.Drawing.Size(552, 28)
        Me.cmbAF2.TabIndex = 97
        Me.cmbAF2.Visible = False
        '
        'txtAF2
        '
        Me.txtAF2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtAF2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAF2.Location = New System.Drawing.Point(213, 9)
        Me.txtAF2.MaxLength = 200
        Me.txtAF2.Multiline = True
        Me.txtAF2.Name = "txtAF2"
        Me.txtAF2.Size = New System.Drawing.Size(552, 32)
        Me.txtAF2.TabIndex = 229
        '
        'lblAF2
        '
        Me.lblAF2.BackColor = System.Drawing.Color.Transparent
        Me.lblAF2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAF2.ForeColor = System.Drawing.Color.Black
        Me.lblAF2.Image = CType(resources.GetObject("lblAF2.Image"), System.Drawing.Image)
        Me.lblAF2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAF2.Location = New System.Drawing.Point(1, 6)
        Me.lblAF2.Name = "lblAF2"
        Me.lblAF2.Size = New System.Drawing.Size(206, 30)
        Me.lblAF2.TabIndex = 230
        Me.lblAF2.Text = "Add On"
        Me.lblAF2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlAF1
        '
        Me.pnlAF1.Controls.Add(Me.txtAF1)
        Me.pnlAF1.Controls.Add(Me.lblAF1)
        Me.pnlAF1.Controls.Add(Me.cmbAF1)
        Me.pnlAF1.Location = New System.Drawing.Point(7, 589)
        Me.pnlAF1.Name = "pnlAF1"
        Me.pnlAF1.Size = New System.Drawing.Size(773, 43)
        Me.pnlAF1.TabIndex = 93
        '
        'txtAF1
        '
        Me.txtAF1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtAF1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAF1.Location = New System.Drawing.Point(213, 9)
        Me.txtAF1.MaxLength = 200
        Me.txtAF1.Multiline = True
        Me.txtAF1.Name = "txtAF1"
        Me.txtAF1.Size = New System.Drawing.Size(552, 32)
        Me.txtAF1.TabIndex = 229
        '
        'lblAF1
        '
        Me.lblAF1.BackColor = System.Drawing.Color.Transparent
        Me.lblAF1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAF1.ForeColor = System.Drawing.Color.Black
        Me.lblAF1.Image = CType(resources.GetObject("lblAF1.Image"), System.Drawing.Image)
        Me.lblAF1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAF1.Location = New System.Drawing.Point(1, 6)
        Me.lblAF1.Name = "lblAF1"
        Me.lblAF1.Size = New System.Drawing.Size(206, 30)
        Me.lblAF1.TabIndex = 230
        Me.lblAF1.Text = "Add On"
        Me.lblAF1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbAF1
        '
        Me.cmbAF1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbAF1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAF1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAF1.FormattingEnabled = True
        Me.cmbAF1.Location = New System.Drawing.Point(213, 9)
        Me.cmbAF1.Name = "cmbAF1"
        Me.cmbAF1.Size = New System.Drawing.Size(552, 28)
        Me.cmbAF1.TabIndex = 96
        Me.cmbAF1.Visible = False
        '
        'pnlSU
        '
        Me.pnlSU.Controls.Add(Me.lblSU)
        Me.pnlSU.Controls.Add(Me.cmbSU)
        Me.pnlSU.Location = New System.Drawing.Point(7, 101)
        Me.pnlSU.Name = "pnlSU"
        Me.pnlSU.Size = New System.Drawing.Size(773, 43)
        Me.pnlSU.TabIndex = 85
        '
        'lblSU
        '
        Me.lblSU.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSU.ForeColor = System.Drawing.Color.Black
        Me.lblSU.Image = CType(resources.GetObject("lblSU.Image"), System.Drawing.Image)
        Me.lblSU.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSU.Location = New System.Drawing.Point(1, 3)
        Me.lblSU.Name = "lblSU"
        Me.lblSU.Size = New System.Drawing.Size(206, 30)
        Me.lblSU.TabIndex = 220
        Me.lblSU.Text = "Sub Unit"
        Me.lblSU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbSU
        '
        Me.cmbSU.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbSU.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSU.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSU.FormattingEnabled = True
        Me.cmbSU.Location = New System.Drawing.Point(213, 8)
        Me.cmbSU.Name = "cmbSU"
        Me.cmbSU.Size = New System.Drawing.Size(301, 28)
        Me.cmbSU.TabIndex = 0
        '
        'pnlTBLT
        '
        Me.pnlTBLT.Controls.Add(Me.cmbTBLT)
        Me.pnlTBLT.Controls.Add(Me.txtTBLT)
        Me.pnlTBLT.Controls.Add(Me.lblTBLT)
        Me.pnlTBLT.Location = New System.Drawing.Point(7, 492)
        Me.pnlTBLT.Name = "pnlTBLT"
        Me.pnlTBLT.Size = New System.Drawing.Size(773, 42)
        Me.pnlTBLT.TabIndex = 89
        '
        'txtTBLT
        '
        Me.txtTBLT.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtTBLT.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTBLT.Location = New System.Drawing.Point(672, 10)
        Me.txtTBLT.MaxLength = 15
        Me.txtTBLT.Name = "txtTBLT"
        Me.txtTBLT.Size = New System.Drawing.Size(105, 26)
        Me.txtTBLT.TabIndex = 230
        Me.txtTBLT.Visible = False
        '
        'lblTBLT
        '
        Me.lblTBLT.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTBLT.ForeColor = System.Drawing.Color.Black
        Me.lblTBLT.Image = CType(resources.GetObject("lblTBLT.Image"), System.Drawing.Image)
        Me.lblTBLT.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTBLT.Location = New System.Drawing.Point(1, 5)
        Me.lblTBLT.Name = "lblTBLT"
        Me.lblTBLT.Size = New System.Drawing.Size(206, 30)
        Me.lblTBLT.TabIndex = 220
        Me.lblTBLT.Text = "Batch Events"
        Me.lblTBLT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlButton
        '
        Me.pnlButton.Controls.Add(Me.btnReport)
        Me.pnlButton.Location = New System.Drawing.Point(7, 883)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(773, 46)
        Me.pnlButton.TabIndex = 86
        '
        'btnReport
        '
        Me.btnReport.BackColor = System.Drawing.Color.Transparent
        Me.btnReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnReport.FlatAppearance.BorderSize = 0
        Me.btnReport.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReport.ForeColor = System.Drawing.Color.Black
        Me.btnReport.Image = CType(resources.GetObject("btnReport.Image"), System.Drawing.Image)
        Me.btnReport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReport.Location = New System.Drawing.Point(296, 4)
        Me.btnReport.Name = "btnReport"
        Me.btnReport.Size = New System.Drawing.Size(188, 35)
        Me.btnReport.TabIndex = 1
        Me.btnReport.Text = "Generate &Report"
        Me.btnReport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnReport.UseVisualStyleBackColor = False
        '
        'pnlLI
        '
        Me.pnlLI.Controls.Add(Me.cmdRMGInterval)
        Me.pnlLI.Controls.Add(Me.pnlMinSec)
        Me.pnlLI.Controls.Add(Me.lblLI)
        Me.pnlLI.Controls.Add(Me.cmbLI)
        Me.pnlLI.Controls.Add(Me.lblMinSec)
        Me.pnlLI.Location = New System.Drawing.Point(7, 834)
        Me.pnlLI.Name = "pnlLI"
        Me.pnlLI.Size = New System.Drawing.Size(773, 43)
        Me.pnlLI.TabIndex = 85
        '
        'pnlMinSec
        '
        Me.pnlMinSec.Controls.Add(Me.optSec)
        Me.pnlMinSec.Controls.Add(Me.optMins)
        Me.pnlMinSec.Location = New System.Drawing.Point(213, 1)
        Me.pnlMinSec.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlMinSec.Name = "pnlMinSec"
        Me.pnlMinSec.Size = New System.Drawing.Size(114, 40)
        Me.pnlMinSec.TabIndex = 224
        '
        'optSec
        '
        Me.optSec.AutoSize = True
        Me.optSec.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optSec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSec.Location = New System.Drawing.Point(58, 10)
        Me.optSec.Name = "optSec"
        Me.optSec.Size = New System.Drawing.Size(57, 20)
        Me.optSec.TabIndex = 6
        Me.optSec.Text = "Secs"
        Me.optSec.UseVisualStyleBackColor = True
        '
        'optMins
        '
        Me.optMins.AutoSize = True
        Me.optMins.Checked = True
        Me.optMins.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optMins.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMins.Location = New System.Drawing.Point(9, 10)
        Me.optMins.Name = "optMins"
        Me.optMins.Size = New System.Drawing.Size(54, 20)
        Me.optMins.TabIndex = 5
        Me.optMins.TabStop = True
        Me.optMins.Text = "Mins"
        Me.optMins.UseVisualStyleBackColor = True
        '
        'lblLI
        '
        Me.lblLI.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLI.ForeColor = System.Drawing.Color.Black
        Me.lblLI.Image = CType(resources.GetObject("lblLI.Image"), System.Drawing.Image)
        Me.lblLI.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblLI.Location = New System.Drawing.Point(1, 4)
        Me.lblLI.Name = "lblLI"
        Me.lblLI.Size = New System.Drawing.Size(206, 30)
        Me.lblLI.TabIndex = 222
        Me.lblLI.Text = "Time Interval"
        Me.lblLI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbLI
        '
        Me.cmbLI.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbLI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLI.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLI.ForeColor = System.Drawing.Color.Black
        Me.cmbLI.FormattingEnabled = True
        Me.cmbLI.Location = New System.Drawing.Point(332, 7)
        Me.cmbLI.Name = "cmbLI"
        Me.cmbLI.Size = New System.Drawing.Size(116, 28)
        Me.cmbLI.TabIndex = 0
        '
        'lblMinSec
        '
        Me.lblMinSec.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinSec.ForeColor = System.Drawing.Color.Black
        Me.lblMinSec.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMinSec.Location = New System.Drawing.Point(457, 3)
        Me.lblMinSec.Name = "lblMinSec"
        Me.lblMinSec.Size = New System.Drawing.Size(65, 35)
        Me.lblMinSec.TabIndex = 223
        Me.lblMinSec.Text = " (Mins)"
        Me.lblMinSec.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlST
        '
        Me.pnlST.Controls.Add(Me.cmdBatchDateChange)
        Me.pnlST.Controls.Add(Me.lblST)
        Me.pnlST.Controls.Add(Me.lblET)
        Me.pnlST.Controls.Add(Me.dtpET)
        Me.pnlST.Controls.Add(Me.dtpED)
        Me.pnlST.Controls.Add(Me.dtpST)
        Me.pnlST.Controls.Add(Me.dtpSD)
        Me.pnlST.Location = New System.Drawing.Point(7, 443)
        Me.pnlST.Name = "pnlST"
        Me.pnlST.Size = New System.Drawing.Size(875, 43)
        Me.pnlST.TabIndex = 93
        '
        'lblST
        '
        Me.lblST.BackColor = System.Drawing.Color.Transparent
        Me.lblST.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblST.ForeColor = System.Drawing.Color.Black
        Me.lblST.Image = CType(resources.GetObject("lblST.Image"), System.Drawing.Image)
        Me.lblST.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblST.Location = New System.Drawing.Point(1, 7)
        Me.lblST.Name = "lblST"
        Me.lblST.Size = New System.Drawing.Size(206, 30)
        Me.lblST.TabIndex = 223
        Me.lblST.Text = "Start Date && Time"
        Me.lblST.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblET
        '
        Me.lblET.BackColor = System.Drawing.Color.Transparent
        Me.lblET.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblET.ForeColor = System.Drawing.Color.Black
        Me.lblET.Image = CType(resources.GetObject("lblET.Image"), System.Drawing.Image)
        Me.lblET.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblET.Location = New System.Drawing.Point(411, 7)
        Me.lblET.Name = "lblET"
        Me.lblET.Size = New System.Drawing.Size(193, 30)
        Me.lblET.TabIndex = 224
        Me.lblET.Text = "End Date && Time"
        Me.lblET.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dtpET
        '
        Me.dtpET.BackColor = System.Drawing.Color.Transparent
        Me.dtpET.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpET.ForeColor = System.Drawing.Color.Black
        Me.dtpET.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.dtpET.Location = New System.Drawing.Point(608, 5)
        Me.dtpET.Name = "dtpET"
        Me.dtpET.Size = New System.Drawing.Size(198, 35)
        Me.dtpET.TabIndex = 226
        Me.dtpET.Text = "00:00:00 00:00"
        Me.dtpET.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpED
        '
        Me.dtpED.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpED.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dtpED.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        Me.dtpED.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpED.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpED.Location = New System.Drawing.Point(611, 9)
        Me.dtpED.Name = "dtpED"
        Me.dtpED.Size = New System.Drawing.Size(190, 26)
        Me.dtpED.TabIndex = 92
        '
        'dtpST
        '
        Me.dtpST.BackColor = System.Drawing.Color.Transparent
        Me.dtpST.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpST.ForeColor = System.Drawing.Color.Black
        Me.dtpST.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.dtpST.Location = New System.Drawing.Point(215, 5)
        Me.dtpST.Name = "dtpST"
        Me.dtpST.Size = New System.Drawing.Size(191, 35)
        Me.dtpST.TabIndex = 225
        Me.dtpST.Text = "00:00:00 00:00"
        Me.dtpST.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpSD
        '
        Me.dtpSD.AllowDrop = True
        Me.dtpSD.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpSD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dtpSD.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        Me.dtpSD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpSD.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSD.Location = New System.Drawing.Point(215, 9)
        Me.dtpSD.Name = "dtpSD"
        Me.dtpSD.Size = New System.Drawing.Size(190, 26)
        Me.dtpSD.TabIndex = 92
        '
        'pnlPR
        '
        Me.pnlPR.Controls.Add(Me.lblPR)
        Me.pnlPR.Controls.Add(Me.cmbPR)
        Me.pnlPR.Location = New System.Drawing.Point(7, 150)
        Me.pnlPR.Name = "pnlPR"
        Me.pnlPR.Size = New System.Drawing.Size(773, 43)
        Me.pnlPR.TabIndex = 84
        '
        'lblPR
        '
        Me.lblPR.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPR.ForeColor = System.Drawing.Color.Black
        Me.lblPR.Image = CType(resources.GetObject("lblPR.Image"), System.Drawing.Image)
        Me.lblPR.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPR.Location = New System.Drawing.Point(1, 3)
        Me.lblPR.Name = "lblPR"
        Me.lblPR.Size = New System.Drawing.Size(206, 30)
        Me.lblPR.TabIndex = 220
        Me.lblPR.Text = "Product Name"
        Me.lblPR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbPR
        '
        Me.cmbPR.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbPR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPR.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPR.FormattingEnabled = True
        Me.cmbPR.Location = New System.Drawing.Point(213, 8)
        Me.cmbPR.Name = "cmbPR"
        Me.cmbPR.Size = New System.Drawing.Size(301, 28)
        Me.cmbPR.TabIndex = 0
        '
        'pnlU
        '
        Me.pnlU.Controls.Add(Me.lblU)
        Me.pnlU.Controls.Add(Me.cmbU)
        Me.pnlU.Controls.Add(Me.Panel4)
        Me.pnlU.Location = New System.Drawing.Point(7, 52)
        Me.pnlU.Name = "pnlU"
        Me.pnlU.Size = New System.Drawing.Size(773, 43)
        Me.pnlU.TabIndex = 83
        '
        'lblU
        '
        Me.lblU.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblU.ForeColor = System.Drawing.Color.Black
        Me.lblU.Image = CType(resources.GetObject("lblU.Image"), System.Drawing.Image)
        Me.lblU.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblU.Location = New System.Drawing.Point(1, 4)
        Me.lblU.Name = "lblU"
        Me.lblU.Size = New System.Drawing.Size(206, 30)
        Me.lblU.TabIndex = 222
        Me.lblU.Text = "Unit"
        Me.lblU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbU
        '
        Me.cmbU.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbU.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbU.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbU.FormattingEnabled = True
        Me.cmbU.Location = New System.Drawing.Point(213, 9)
        Me.cmbU.Name = "cmbU"
        Me.cmbU.Size = New System.Drawing.Size(301, 28)
        Me.cmbU.TabIndex = 221
        '
        'Panel4
        '
        Me.Panel4.Location = New System.Drawing.Point(2, 41)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(801, 43)
        Me.Panel4.TabIndex = 2
        '
        'pnlFD
        '
        Me.tblControls.SetColumnSpan(Me.pnlFD, 2)
        Me.pnlFD.Controls.Add(Me.lblFD)
        Me.pnlFD.Controls.Add(Me.lblTD)
        Me.pnlFD.Controls.Add(Me.dtpTD)
        Me.pnlFD.Controls.Add(Me.dtpFD)
        Me.pnlFD.Location = New System.Drawing.Point(6, 6)
        Me.pnlFD.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlFD.Name = "pnlFD"
        Me.pnlFD.Size = New System.Drawing.Size(817, 41)
        Me.pnlFD.TabIndex = 0
        '
        'lblFD
        '
        Me.lblFD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFD.ForeColor = System.Drawing.Color.Black
        Me.lblFD.Image = CType(resources.GetObject("lblFD.Image"), System.Drawing.Image)
        Me.lblFD.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFD.Location = New System.Drawing.Point(1, 7)
        Me.lblFD.Name = "lblFD"
        Me.lblFD.Size = New System.Drawing.Size(206, 30)
        Me.lblFD.TabIndex = 90
        Me.lblFD.Text = "From Date && Time"
        Me.lblFD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTD
        '
        Me.lblTD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTD.ForeColor = System.Drawing.Color.Black
        Me.lblTD.Image = CType(resources.GetObject("lblTD.Image"), System.Drawing.Image)
        Me.lblTD.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTD.Location = New System.Drawing.Point(409, 7)
        Me.lblTD.Name = "lblTD"
        Me.lblTD.Size = New System.Drawing.Size(203, 30)
        Me.lblTD.TabIndex = 91
        Me.lblTD.Text = "To Date && Time"
        Me.lblTD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dtpTD
        '
        Me.dtpTD.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpTD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dtpTD.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        Me.dtpTD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpTD.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTD.Location = New System.Drawing.Point(621, 10)
        Me.dtpTD.Name = "dtpTD"
        Me.dtpTD.Size = New System.Drawing.Size(193, 26)
        Me.dtpTD.TabIndex = 89
        '
        'dtpFD
        '
        Me.dtpFD.AllowDrop = True
        Me.dtpFD.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpFD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dtpFD.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        Me.dtpFD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpFD.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFD.Location = New System.Drawing.Point(212, 10)
        Me.dtpFD.Name = "dtpFD"
        Me.dtpFD.Size = New System.Drawing.Size(193, 26)
        Me.dtpFD.TabIndex = 88
        '
        'pnlRN
        '
        Me.pnlRN.Controls.Add(Me.chkGraph)
        Me.pnlRN.Controls.Add(Me.lblRN)
        Me.pnlRN.Controls.Add(Me.chkDataLog)
        Me.pnlRN.Controls.Add(Me.cmbRN)
        Me.pnlRN.Location = New System.Drawing.Point(7, 199)
        Me.pnlRN.Name = "pnlRN"
        Me.pnlRN.Size = New System.Drawing.Size(773, 43)
        Me.pnlRN.TabIndex = 91
        '
        'chkGraph
        '
        Me.chkGraph.AutoSize = True
        Me.chkGraph.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGraph.Location = New System.Drawing.Point(682, 13)
        Me.chkGraph.Margin = New System.Windows.Forms.Padding(2)
        Me.chkGraph.Name = "chkGraph"
        Me.chkGraph.Size = New System.Drawing.Size(93, 21)
        Me.chkGraph.TabIndex = 222
        Me.chkGraph.Text = "Log Trend"
        Me.chkGraph.UseVisualStyleBackColor = True
        Me.chkGraph.Visible = False
        '
        'lblRN
        '
        Me.lblRN.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRN.ForeColor = System.Drawing.Color.Black
        Me.lblRN.Image = CType(resources.GetObject("lblRN.Image"), System.Drawing.Image)
        Me.lblRN.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRN.Location = New System.Drawing.Point(1, 3)
        Me.lblRN.Name = "lblRN"
        Me.lblRN.Size = New System.Drawing.Size(206, 30)
        Me.lblRN.TabIndex = 220
        Me.lblRN.Text = "Report Name"
        Me.lblRN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkDataLog
        '
        Me.chkDataLog.AutoSize = True
        Me.chkDataLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDataLog.Location = New System.Drawing.Point(601, 13)
        Me.chkDataLog.Margin = New System.Windows.Forms.Padding(2)
        Me.chkDataLog.Name = "chkDataLog"
        Me.chkDataLog.Size = New System.Drawing.Size(85, 21)
        Me.chkDataLog.TabIndex = 221
        Me.chkDataLog.Text = "Data Log"
        Me.chkDataLog.UseVisualStyleBackColor = True
        Me.chkDataLog.Visible = False
        '
        'cmbRN
        '
        Me.cmbRN.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbRN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRN.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRN.FormattingEnabled = True
        Me.cmbRN.Location = New System.Drawing.Point(213, 8)
        Me.cmbRN.Name = "cmbRN"
        Me.cmbRN.Size = New System.Drawing.Size(384, 28)
        Me.cmbRN.TabIndex = 0
        '
        'pnlBS
        '
        Me.pnlBS.Controls.Add(Me.txtBS)
        Me.pnlBS.Controls.Add(Me.lblBS)
        Me.pnlBS.Location = New System.Drawing.Point(7, 540)
        Me.pnlBS.Name = "pnlBS"
        Me.pnlBS.Size = New System.Drawing.Size(773, 43)
        Me.pnlBS.TabIndex = 92
        '
        'txtBS
        '
        Me.txtBS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtBS.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBS.Location = New System.Drawing.Point(213, 9)
        Me.txtBS.MaxLength = 15
        Me.txtBS.Name = "txtBS"
        Me.txtBS.Size = New System.Drawing.Size(165, 26)
        Me.txtBS.TabIndex = 229
        '
        'lblBS
        '
        Me.lblBS.BackColor = System.Drawing.Color.Transparent
        Me.lblBS.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBS.ForeColor = System.Drawing.Color.Black
        Me.lblBS.Image = CType(resources.GetObject("lblBS.Image"), System.Drawing.Image)
        Me.lblBS.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBS.Location = New System.Drawing.Point(1, 6)
        Me.lblBS.Name = "lblBS"
        Me.lblBS.Size = New System.Drawing.Size(206, 30)
        Me.lblBS.TabIndex = 230
        Me.lblBS.Text = "Batch Size"
        Me.lblBS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlCF
        '
        Me.pnlCF.Controls.Add(Me.cmbCF)
        Me.pnlCF.Controls.Add(Me.lblCF)
        Me.pnlCF.Location = New System.Drawing.Point(7, 589)
        Me.pnlCF.Name = "pnlCF"
        Me.pnlCF.Size = New System.Drawing.Size(773, 43)
        Me.pnlCF.TabIndex = 93
        '
        'cmbCF
        '
        Me.cmbCF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCF.FormattingEnabled = True
        Me.cmbCF.Location = New System.Drawing.Point(213, 8)
        Me.cmbCF.Name = "cmbCF"
        Me.cmbCF.Size = New System.Drawing.Size(384, 28)
        Me.cmbCF.TabIndex = 0
        '
        'lblCF
        '
        Me.lblCF.BackColor = System.Drawing.Color.Transparent
        Me.lblCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCF.ForeColor = System.Drawing.Color.Black
        Me.lblCF.Location = New System.Drawing.Point(1, 6)
        Me.lblCF.Name = "lblCF"
        Me.lblCF.Size = New System.Drawing.Size(206, 30)
        Me.lblCF.TabIndex = 230
        Me.lblCF.Text = "Custom Function"
        Me.lblCF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlBHN
        '
        Me.pnlBHN.Controls.Add(Me.cmdSearchBatch)
        Me.pnlBHN.Controls.Add(Me.lblBHN)
        Me.pnlBHN.Controls.Add(Me.cmbBHN)
        Me.pnlBHN.Controls.Add(Me.txtBHN)
        Me.pnlBHN.Location = New System.Drawing.Point(7, 248)
        Me.pnlBHN.Name = "pnlBHN"
        Me.pnlBHN.Size = New System.Drawing.Size(773, 43)
        Me.pnlBHN.TabIndex = 90
        '
        'cmdSearchBatch
        '
        Me.cmdSearchBatch.BackColor = System.Drawing.Color.Transparent
        Me.cmdSearchBatch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSearchBatch.FlatAppearance.BorderSize = 0
        Me.cmdSearchBatch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSearchBatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearchBatch.ForeColor = System.Drawing.Color.White
        Me.cmdSearchBatch.Image = CType(resources.GetObject("cmdSearchBatch.Image"), System.Drawing.Image)
        Me.cmdSearchBatch.Location = New System.Drawing.Point(523, 5)
        Me.cmdSearchBatch.Name = "cmdSearchBatch"
        Me.cmdSearchBatch.Size = New System.Drawing.Size(56, 35)
        Me.cmdSearchBatch.TabIndex = 1
        Me.cmdSearchBatch.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSearchBatch.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSearchBatch.UseVisualStyleBackColor = False
        '
        'lblBHN
        '
        Me.lblBHN.BackColor = System.Drawing.Color.Transparent
        Me.lblBHN.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBHN.ForeColor = System.Drawing.Color.Black
        Me.lblBHN.Image = CType(resources.GetObject("lblBHN.Image"), System.Drawing.Image)
        Me.lblBHN.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBHN.Location = New System.Drawing.Point(1, 3)
        Me.lblBHN.Name = "lblBHN"
        Me.lblBHN.Size = New System.Drawing.Size(206, 30)
        Me.lblBHN.TabIndex = 222
        Me.lblBHN.Text = "Batch"
        Me.lblBHN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbBHN
        '
        Me.cmbBHN.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbBHN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBHN.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBHN.FormattingEnabled = True
        Me.cmbBHN.Location = New System.Drawing.Point(213, 6)
        Me.cmbBHN.Name = "cmbBHN"
        Me.cmbBHN.Size = New System.Drawing.Size(301, 28)
        Me.cmbBHN.TabIndex = 0
        '
        'txtBHN
        '
        Me.txtBHN.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtBHN.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBHN.Location = New System.Drawing.Point(213, 7)
        Me.txtBHN.MaxLength = 200
        Me.txtBHN.Multiline = True
        Me.txtBHN.Name = "txtBHN"
        Me.txtBHN.Size = New System.Drawing.Size(300, 25)
        Me.txtBHN.TabIndex = 230
        '
        'pnlSH
        '
        Me.pnlSH.Controls.Add(Me.Button1)
        Me.pnlSH.Controls.Add(Me.lblSH)
        Me.pnlSH.Controls.Add(Me.cmbSH)
        Me.pnlSH.Location = New System.Drawing.Point(7, 346)
        Me.pnlSH.Name = "pnlSH"
        Me.pnlSH.Size = New System.Drawing.Size(773, 43)
        Me.pnlSH.TabIndex = 92
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(523, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(56, 35)
        Me.Button1.TabIndex = 1
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.Visible = False
        '
        'lblSH
        '
        Me.lblSH.BackColor = System.Drawing.Color.Transparent
        Me.lblSH.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSH.ForeColor = System.Drawing.Color.Black
        Me.lblSH.Image = CType(resources.GetObject("lblSH.Image"), System.Drawing.Image)
        Me.lblSH.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSH.Location = New System.Drawing.Point(1, 3)
        Me.lblSH.Name = "lblSH"
        Me.lblSH.Size = New System.Drawing.Size(206, 30)
        Me.lblSH.TabIndex = 222
        Me.lblSH.Text = "Shift"
        Me.lblSH.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbSH
        '
        Me.cmbSH.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbSH.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSH.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSH.FormattingEnabled = True
        Me.cmbSH.Location = New System.Drawing.Point(213, 6)
        Me.cmbSH.Name = "cmbSH"
        Me.cmbSH.Size = New System.Drawing.Size(301, 28)
        Me.cmbSH.TabIndex = 0
        '
        'pnlReportTypeTitle
        '
        Me.pnlReportTypeTitle.BackgroundImage = CType(resources.GetObject("pnlReportTypeTitle.BackgroundImage"), System.Drawing.Image)
        Me.pnlReportTypeTitle.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pnlReportTypeTitle.Controls.Add(Me.lblCurrentUser)
        Me.pnlReportTypeTitle.Controls.Add(Me.lblReportTypeTitle)
        Me.pnlReportTypeTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlReportTypeTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlReportTypeTitle.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlReportTypeTitle.Name = "pnlReportTypeTitle"
        Me.pnlReportTypeTitle.Size = New System.Drawing.Size(962, 41)
        Me.pnlReportTypeTitle.TabIndex = 83
        '
        'lblCurrentUser
        '
        Me.lblCurrentUser.AutoSize = True
        Me.lblCurrentUser.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblCurrentUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentUser.ForeColor = System.Drawing.Color.Black
        Me.lblCurrentUser.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCurrentUser.Location = New System.Drawing.Point(862, 0)
        Me.lblCurrentUser.MinimumSize = New System.Drawing.Size(0, 41)
        Me.lblCurrentUser.Name = "lblCurrentUser"
        Me.lblCurrentUser.Size = New System.Drawing.Size(100, 41)
        Me.lblCurrentUser.TabIndex = 224
        Me.lblCurrentUser.Text = "Current User"
        Me.lblCurrentUser.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblReportTypeTitle
        '
        Me.lblReportTypeTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReportTypeTitle.ForeColor = System.Drawing.Color.Black
        Me.lblReportTypeTitle.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblReportTypeTitle.Location = New System.Drawing.Point(8, 8)
        Me.lblReportTypeTitle.Name = "lblReportTypeTitle"
        Me.lblReportTypeTitle.Size = New System.Drawing.Size(376, 30)
        Me.lblReportTypeTitle.TabIndex = 223
        Me.lblReportTypeTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlNoSelection
        '
        Me.pnlNoSelection.BackgroundImage = CType(resources.GetObject("pnlNoSelection.BackgroundImage"), System.Drawing.Image)
        Me.pnlNoSelection.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pnlNoSelection.Location = New System.Drawing.Point(12, 55)
        Me.pnlNoSelection.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlNoSelection.Name = "pnlNoSelection"
        Me.pnlNoSelection.Size = New System.Drawing.Size(815, 41)
        Me.pnlNoSelection.TabIndex = 82
        '
        'pnlLogo
        '
        Me.pnlLogo.BackColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.pnlLogo.Controls.Add(Me.tblHeader)
        Me.pnlLogo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLogo.Location = New System.Drawing.Point(0, 0)
        Me.pnlLogo.Name = "pnlLogo"
        Me.pnlLogo.Size = New System.Drawing.Size(1144, 92)
        Me.pnlLogo.TabIndex = 6
        '
        'tblHeader
        '
        Me.tblHeader.BackColor = System.Drawing.Color.Transparent
        Me.tblHeader.ColumnCount = 3
        Me.tblHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.tblHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tblHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.tblHeader.Controls.Add(Me.picLeftLogo, 0, 0)
        Me.tblHeader.Controls.Add(Me.picRightLogo, 2, 0)
        Me.tblHeader.Controls.Add(Me.lblCompanyName, 1, 0)
        Me.tblHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblHeader.Location = New System.Drawing.Point(0, 0)
        Me.tblHeader.Margin = New System.Windows.Forms.Padding(2)
        Me.tblHeader.Name = "tblHeader"
        Me.tblHeader.RowCount = 2
        Me.tblHeader.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblHeader.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        Me.tblHeader.Size = New System.Drawing.Size(1144, 92)
        Me.tblHeader.TabIndex = 13
        '
        'picLeftLogo
        '
        Me.picLeftLogo.BackColor = System.Drawing.Color.Transparent
        Me.picLeftLogo.Location = New System.Drawing.Point(3, 3)
        Me.picLeftLogo.Name = "picLeftLogo"
        Me.picLeftLogo.Size = New System.Drawing.Size(148, 69)
        Me.picLeftLogo.TabIndex = 11
        Me.picLeftLogo.TabStop = False
        '
        'picRightLogo
        '
        Me.picRightLogo.BackColor = System.Drawing.Color.Transparent
        Me.picRightLogo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picRightLogo.Location = New System.Drawing.Point(974, 3)
        Me.picRightLogo.Name = "picRightLogo"
        Me.picRightLogo.Size = New System.Drawing.Size(167, 70)
        Me.picRightLogo.TabIndex = 8
        Me.picRightLogo.TabStop = False
        '
        'lblCompanyName
        '
        Me.lblCompanyName.BackColor = System.Drawing.Color.Transparent
        Me.lblCompanyName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCompanyName.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyName.ForeColor = System.Drawing.Color.White
        Me.lblCompanyName.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCompanyName.Location = New System.Drawing.Point(174, 0)
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.Size = New System.Drawing.Size(794, 76)
        Me.lblCompanyName.TabIndex = 12
        Me.lblCompanyName.Text = "COMPANY NAME"
        Me.lblCompanyName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSelectTag
        '
        Me.btnSelectTag.Location = New System.Drawing.Point(213, 5)
        Me.btnSelectTag.Name = "btnSelectTag"
        Me.btnSelectTag.Size = New System.Drawing.Size(114, 28)
        Me.btnSelectTag.TabIndex = 234
        Me.btnSelectTag.Text = "Select Tag"
        Me.btnSelectTag.UseVisualStyleBackColor = True
        Me.btnSelectTag.Visible = False
        '
        'lbltxtTagCount
        '
        Me.lbltxtTagCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltxtTagCount.Location = New System.Drawing.Point(333, 3)
        Me.lbltxtTagCount.Name = "lbltxtTagCount"
        Me.lbltxtTagCount.Size = New System.Drawing.Size(191, 35)
        Me.lbltxtTagCount.TabIndex = 235
        Me.lbltxtTagCount.Text = "0 Tag Selected"
        Me.lbltxtTagCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbltxtTagCount.Visible = False
        '
        'cmbTAGS
        '
        Me.cmbTAGS.CheckOnClick = True
        Me.cmbTAGS.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbTAGS.DropDownHeight = 1
        Me.cmbTAGS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTAGS.FormattingEnabled = True
        Me.cmbTAGS.IntegralHeight = False
        Me.cmbTAGS.Location = New System.Drawing.Point(213, 9)
        Me.cmbTAGS.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbTAGS.Name = "cmbTAGS"
        Me.cmbTAGS.Size = New System.Drawing.Size(471, 24)
        Me.cmbTAGS.TabIndex = 232
        Me.cmbTAGS.ValueSeparator = ", "
        '
        'cmbTBLT
        '
        Me.cmbTBLT.CheckOnClick = True
        Me.cmbTBLT.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbTBLT.DropDownHeight = 1
        Me.cmbTBLT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTBLT.FormattingEnabled = True
        Me.cmbTBLT.IntegralHeight = False
        Me.cmbTBLT.Location = New System.Drawing.Point(213, 8)
        Me.cmbTBLT.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbTBLT.Name = "cmbTBLT"
        Me.cmbTBLT.Size = New System.Drawing.Size(471, 24)
        Me.cmbTBLT.TabIndex = 231
        Me.cmbTBLT.ValueSeparator = ", "
        '
        'Report_Builder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1144, 749)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlTitle)
        Me.Controls.Add(Me.pnlLogo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Report_Builder"
        Me.pnlTitle.ResumeLayout(False)
        Me.tblReportType.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.tblControls.ResumeLayout(False)
        Me.pnlLN.ResumeLayout(False)
        Me.pnlLN.PerformLayout()
        Me.pnlAF5.ResumeLayout(False)
        Me.pnlAF5.PerformLayout()
        Me.pnlAF4.ResumeLayout(False)
        Me.pnlAF4.PerformLayout()
        Me.pnlTAGS.ResumeLayout(False)
        Me.pnlTAGS.PerformLayout()
        Me.pnlAF3.ResumeLayout(False)
        Me.pnlAF3.PerformLayout()
        Me.pnlAF2.ResumeLayout(False)
        Me.pnlAF2.PerformLayout()
        Me.pnlAF1.ResumeLayout(False)
        Me.pnlAF1.PerformLayout()
        Me.pnlSU.ResumeLayout(False)
        Me.pnlTBLT.ResumeLayout(False)
        Me.pnlTBLT.PerformLayout()
        Me.pnlButton.ResumeLayout(False)
        Me.pnlLI.ResumeLayout(False)
        Me.pnlMinSec.ResumeLayout(False)
        Me.pnlMinSec.PerformLayout()
        Me.pnlST.ResumeLayout(False)
        Me.pnlPR.ResumeLayout(False)
        Me.pnlU.ResumeLayout(False)
        Me.pnlFD.ResumeLayout(False)
        Me.pnlRN.ResumeLayout(False)
        Me.pnlRN.PerformLayout()
        Me.pnlBS.ResumeLayout(False)
        Me.pnlBS.PerformLayout()
        Me.pnlBHN.ResumeLayout(False)
        Me.pnlBHN.PerformLayout()
        Me.pnlSH.ResumeLayout(False)
        Me.pnlReportTypeTitle.ResumeLayout(False)
        Me.pnlReportTypeTitle.PerformLayout()
        Me.pnlLogo.ResumeLayout(False)
        Me.tblHeader.ResumeLayout(False)
        CType(Me.picLeftLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRightLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
