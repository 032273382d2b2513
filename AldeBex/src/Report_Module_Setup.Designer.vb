<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Report_Module_Setup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Report_Module_Setup))
        Me.pnlOPC = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkReportSchedular = New System.Windows.Forms.CheckBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.chkBackupUtility = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtSH = New System.Windows.Forms.TextBox()
        Me.txtAU = New System.Windows.Forms.TextBox()
        Me.txtAL = New System.Windows.Forms.TextBox()
        Me.txtMKT = New System.Windows.Forms.TextBox()
        Me.txtDL = New System.Windows.Forms.TextBox()
        Me.txtBH = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtProductKey = New System.Windows.Forms.TextBox()
        Me.txtActivationKey = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkESignature = New System.Windows.Forms.CheckBox()
        Me.chkAudit = New System.Windows.Forms.CheckBox()
        Me.chkAlarm = New System.Windows.Forms.CheckBox()
        Me.chkMKT = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkDataLog = New System.Windows.Forms.CheckBox()
        Me.chkBatch = New System.Windows.Forms.CheckBox()
        Me.chkShift = New System.Windows.Forms.CheckBox()
        Me.UsernameLabel = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtProductCode = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCreateTempLiscence = New System.Windows.Forms.Button()
        Me.cmbClientInstallation = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbTagCount = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbUnitSubUnitCount = New System.Windows.Forms.ComboBox()
        Me.lblLastModification = New System.Windows.Forms.Label()
        Me.pnlSave = New System.Windows.Forms.Panel()
        Me.cmdRefresh = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdSQLServer = New System.Windows.Forms.Button()
        Me.grpLevel3 = New System.Windows.Forms.GroupBox()
        Me.txtUnit = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtProduct = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtSubUnit = New System.Windows.Forms.TextBox()
        Me.cmbFullScreenApperance = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbAllowResize = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.grpSQL = New System.Windows.Forms.GroupBox()
        Me.txtDatabase = New System.Windows.Forms.TextBox()
        Me.cmbAuthentication = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtSQLUserName = New System.Windows.Forms.TextBox()
        Me.txtSQLPassword = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmbSQLServer = New System.Windows.Forms.ComboBox()
        Me.cmdConnectivitySQL = New System.Windows.Forms.Button()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmbAuditLog = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbPrintLog = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnlSettings = New System.Windows.Forms.Panel()
        Me.cmbAllowPrint = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmbAllowSave = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.pnlOPC.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlSave.SuspendLayout()
        Me.grpLevel3.SuspendLayout()
        Me.grpSQL.SuspendLayout()
        Me.pnlSettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlOPC
        '
        Me.pnlOPC.Controls.Add(Me.TableLayoutPanel1)
        Me.pnlOPC.Controls.Add(Me.lblLastModification)
        Me.pnlOPC.Location = New System.Drawing.Point(10, 11)
        Me.pnlOPC.Name = "pnlOPC"
        Me.pnlOPC.Size = New System.Drawing.Size(791, 342)
        Me.pnlOPC.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel1.ColumnCount = 9
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.28102!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.52754!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.52754!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.52754!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.52754!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.52917!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 13.76678!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.65639!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.65648!))
        Me.TableLayoutPanel1.Controls.Add(Me.chkReportSchedular, 8, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label19, 8, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.chkBackupUtility, 7, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label18, 7, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtSH, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtAU, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtAL, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtMKT, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDL, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtBH, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.txtProductKey, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtActivationKey, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.chkESignature, 6, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkAudit, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkAlarm, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkMKT, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.chkDataLog, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkBatch, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkShift, 5, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.UsernameLabel, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 6, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtProductCode, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 1, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 17.21212!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.515152!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.05455!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.03636!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.09091!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.09091!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(785, 337)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'chkReportSchedular
        '
        Me.chkReportSchedular.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkReportSchedular.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkReportSchedular.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReportSchedular.Location = New System.Drawing.Point(699, 60)
        Me.chkReportSchedular.Margin = New System.Windows.Forms.Padding(2)
        Me.chkReportSchedular.Name = "chkReportSchedular"
        Me.chkReportSchedular.Size = New System.Drawing.Size(83, 20)
        Me.chkReportSchedular.TabIndex = 137
        Me.ToolTip1.SetToolTip(Me.chkReportSchedular, "REPORT SCHEDULAR UTILITY")
        Me.chkReportSchedular.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold)
        Me.Label19.Location = New System.Drawing.Point(700, 1)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(81, 56)
        Me.Label19.TabIndex = 136
        Me.Label19.Text = "Report Schedular"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkBackupUtility
        '
        Me.chkBackupUtility.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkBackupUtility.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkBackupUtility.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBackupUtility.Location = New System.Drawing.Point(616, 60)
        Me.chkBackupUtility.Margin = New System.Windows.Forms.Padding(2)
        Me.chkBackupUtility.Name = "chkBackupUtility"
        Me.chkBackupUtility.Size = New System.Drawing.Size(78, 20)
        Me.chkBackupUtility.TabIndex = 135
        Me.ToolTip1.SetToolTip(Me.chkBackupUtility, "BACKUP AND TRUNCATE UTILITY")
        Me.chkBackupUtility.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold)
        Me.Label18.Location = New System.Drawing.Point(617, 1)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(76, 56)
        Me.Label18.TabIndex = 134
        Me.Label18.Text = "Backup Utility"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSH
        '
        Me.txtSH.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSH.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSH.Location = New System.Drawing.Point(428, 4)
        Me.txtSH.MaxLength = 100
        Me.txtSH.Multiline = True
        Me.txtSH.Name = "txtSH"
        Me.txtSH.Size = New System.Drawing.Size(75, 50)
        Me.txtSH.TabIndex = 5
        '
        'txtAU
        '
        Me.txtAU.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtAU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAU.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAU.Location = New System.Drawing.Point(346, 4)
        Me.txtAU.MaxLength = 100
        Me.txtAU.Multiline = True
        Me.txtAU.Name = "txtAU"
        Me.txtAU.Size = New System.Drawing.Size(75, 50)
        Me.txtAU.TabIndex = 4
        '
        'txtAL
        '
        Me.txtAL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtAL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAL.Location = New System.Drawing.Point(264, 4)
        Me.txtAL.MaxLength = 100
        Me.txtAL.Multiline = True
        Me.txtAL.Name = "txtAL"
        Me.txtAL.Size = New System.Drawing.Size(75, 50)
        Me.txtAL.TabIndex = 3
        '
        'txtMKT
        '
        Me.txtMKT.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtMKT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMKT.Location = New System.Drawing.Point(182, 4)
        Me.txtMKT.MaxLength = 100
        Me.txtMKT.Multiline = True
        Me.txtMKT.Name = "txtMKT"
        Me.txtMKT.Size = New System.Drawing.Size(75, 50)
        Me.txtMKT.TabIndex = 2
        '
        'txtDL
        '
        Me.txtDL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtDL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDL.Location = New System.Drawing.Point(100, 4)
        Me.txtDL.MaxLength = 100
        Me.txtDL.Multiline = True
        Me.txtDL.Name = "txtDL"
        Me.txtDL.Size = New System.Drawing.Size(75, 50)
        Me.txtDL.TabIndex = 1
        '
        'txtBH
        '
        Me.txtBH.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtBH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBH.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBH.Location = New System.Drawing.Point(4, 4)
        Me.txtBH.MaxLength = 100
        Me.txtBH.Multiline = True
        Me.txtBH.Name = "txtBH"
        Me.txtBH.Size = New System.Drawing.Size(89, 50)
        Me.txtBH.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold)
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(4, 250)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(89, 49)
        Me.Label7.TabIndex = 132
        Me.Label7.Text = "Activation Key"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtProductKey
        '
        Me.txtProductKey.AcceptsReturn = True
        Me.txtProductKey.AcceptsTab = True
        Me.txtProductKey.BackColor = System.Drawing.Color.White
        Me.txtProductKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtProductKey, 8)
        Me.txtProductKey.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtProductKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtProductKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProductKey.Location = New System.Drawing.Point(100, 170)
        Me.txtProductKey.Multiline = True
        Me.txtProductKey.Name = "txtProductKey"
        Me.txtProductKey.ReadOnly = True
        Me.txtProductKey.Size = New System.Drawing.Size(681, 76)
        Me.txtProductKey.TabIndex = 14
        '
        'txtActivationKey
        '
        Me.txtActivationKey.AcceptsReturn = True
        Me.txtActivationKey.AcceptsTab = True
        Me.txtActivationKey.BackColor = System.Drawing.Color.White
        Me.txtActivationKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtActivationKey, 8)
        Me.txtActivationKey.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtActivationKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtActivationKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtActivationKey.Location = New System.Drawing.Point(100, 253)
        Me.txtActivationKey.Multiline = True
        Me.txtActivationKey.Name = "txtActivationKey"
        Me.txtActivationKey.Size = New System.Drawing.Size(681, 80)
        Me.txtActivationKey.TabIndex = 15
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(4, 167)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 49)
        Me.Label2.TabIndex = 130
        Me.Label2.Text = "Product Key"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkESignature
        '
        Me.chkESignature.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkESignature.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkESignature.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkESignature.Location = New System.Drawing.Point(509, 60)
        Me.chkESignature.Margin = New System.Windows.Forms.Padding(2)
        Me.chkESignature.Name = "chkESignature"
        Me.chkESignature.Size = New System.Drawing.Size(102, 20)
        Me.chkESignature.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.chkESignature, "E-SIGNATURE")
        Me.chkESignature.UseVisualStyleBackColor = True
        '
        'chkAudit
        '
        Me.chkAudit.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkAudit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkAudit.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAudit.Location = New System.Drawing.Point(345, 60)
        Me.chkAudit.Margin = New System.Windows.Forms.Padding(2)
        Me.chkAudit.Name = "chkAudit"
        Me.chkAudit.Size = New System.Drawing.Size(77, 20)
        Me.chkAudit.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.chkAudit, "AUDIT REPORTS")
        Me.chkAudit.UseVisualStyleBackColor = True
        '
        'chkAlarm
        '
        Me.chkAlarm.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkAlarm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkAlarm.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAlarm.Location = New System.Drawing.Point(263, 60)
        Me.chkAlarm.Margin = New System.Windows.Forms.Padding(2)
        Me.chkAlarm.Name = "chkAlarm"
        Me.chkAlarm.Size = New System.Drawing.Size(77, 20)
        Me.chkAlarm.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.chkAlarm, "ALARM REPORTS")
        Me.chkAlarm.UseVisualStyleBackColor = True
        '
        'chkMKT
        '
        Me.chkMKT.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkMKT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkMKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMKT.Location = New System.Drawing.Point(181, 60)
        Me.chkMKT.Margin = New System.Windows.Forms.Padding(2)
        Me.chkMKT.Name = "chkMKT"
        Me.chkMKT.Size = New System.Drawing.Size(77, 20)
        Me.chkMKT.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.chkMKT, "MKT REPORTS")
        Me.chkMKT.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(4, 133)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 25)
        Me.Label1.TabIndex = 120
        Me.Label1.Text = "Product Code"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkDataLog
        '
        Me.chkDataLog.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkDataLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkDataLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDataLog.Location = New System.Drawing.Point(99, 60)
        Me.chkDataLog.Margin = New System.Windows.Forms.Padding(2)
        Me.chkDataLog.Name = "chkDataLog"
        Me.chkDataLog.Size = New System.Drawing.Size(77, 20)
        Me.chkDataLog.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.chkDataLog, "DATA LOG REPORTS")
        Me.chkDataLog.UseVisualStyleBackColor = True
        '
        'chkBatch
        '
        Me.chkBatch.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkBatch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkBatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBatch.Location = New System.Drawing.Point(3, 60)
        Me.chkBatch.Margin = New System.Windows.Forms.Padding(2)
        Me.chkBatch.Name = "chkBatch"
        Me.chkBatch.Size = New System.Drawing.Size(91, 20)
        Me.chkBatch.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.chkBatch, "BATCH REPORTS")
        Me.chkBatch.UseVisualStyleBackColor = True
        '
        'chkShift
        '
        Me.chkShift.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkShift.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkShift.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShift.Location = New System.Drawing.Point(427, 60)
        Me.chkShift.Margin = New System.Windows.Forms.Padding(2)
        Me.chkShift.Name = "chkShift"
        Me.chkShift.Size = New System.Drawing.Size(77, 20)
        Me.chkShift.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.chkShift, "SHIFT REPORT")
        Me.chkShift.UseVisualStyleBackColor = True
        '
        'UsernameLabel
        '
        Me.UsernameLabel.BackColor = System.Drawing.Color.Transparent
        Me.UsernameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold)
        Me.UsernameLabel.ForeColor = System.Drawing.Color.Black
        Me.UsernameLabel.Location = New System.Drawing.Point(4, 83)
        Me.UsernameLabel.Name = "UsernameLabel"
        Me.UsernameLabel.Size = New System.Drawing.Size(89, 34)
        Me.UsernameLabel.TabIndex = 118
        Me.UsernameLabel.Text = "No of Tags"
        Me.UsernameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(510, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 56)
        Me.Label6.TabIndex = 125
        Me.Label6.Text = "E-Signature"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtProductCode
        '
        Me.txtProductCode.AcceptsReturn = True
        Me.txtProductCode.AcceptsTab = True
        Me.txtProductCode.BackColor = System.Drawing.Color.White
        Me.txtProductCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtProductCode, 8)
        Me.txtProductCode.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtProductCode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtProductCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProductCode.Location = New System.Drawing.Point(100, 136)
        Me.txtProductCode.Multiline = True
        Me.txtProductCode.Name = "txtProductCode"
        Me.txtProductCode.ReadOnly = True
        Me.txtProductCode.Size = New System.Drawing.Size(681, 27)
        Me.txtProductCode.TabIndex = 13
        '
        'Panel1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel1, 8)
        Me.Panel1.Controls.Add(Me.btnCreateTempLiscence)
        Me.Panel1.Controls.Add(Me.cmbClientInstallation)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.cmbTagCount)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.cmbUnitSubUnitCount)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(99, 85)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(683, 45)
        Me.Panel1.TabIndex = 133
        '
        'btnCreateTempLiscence
        '
        Me.btnCreateTempLiscence.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold)
        Me.btnCreateTempLiscence.Image = CType(resources.GetObject("btnCreateTempLiscence.Image"), System.Drawing.Image)
        Me.btnCreateTempLiscence.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnCreateTempLiscence.Location = New System.Drawing.Point(432, 2)
        Me.btnCreateTempLiscence.Name = "btnCreateTempLiscence"
        Me.btnCreateTempLiscence.Size = New System.Drawing.Size(248, 37)
        Me.btnCreateTempLiscence.TabIndex = 137
        Me.btnCreateTempLiscence.Text = "Create Temporary License"
        Me.btnCreateTempLiscence.UseVisualStyleBackColor = True
        '
        'cmbClientInstallation
        '
        Me.cmbClientInstallation.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbClientInstallation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbClientInstallation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbClientInstallation.FormattingEnabled = True
        Me.cmbClientInstallation.Items.AddRange(New Object() {"NA", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15"})
        Me.cmbClientInstallation.Location = New System.Drawing.Point(269, 9)
        Me.cmbClientInstallation.Name = "cmbClientInstallation"
        Me.cmbClientInstallation.Size = New System.Drawing.Size(96, 24)
        Me.cmbClientInstallation.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold)
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(113, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(145, 23)
        Me.Label8.TabIndex = 134
        Me.Label8.Text = "Client Installation"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbTagCount
        '
        Me.cmbTagCount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbTagCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTagCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTagCount.FormattingEnabled = True
        Me.cmbTagCount.Items.AddRange(New Object() {"Select Tags Count", "15", "25", "35", "50", "75", "100", "125", "150", "175", "200", "225", "250", "350", "500", "1000"})
        Me.cmbTagCount.Location = New System.Drawing.Point(4, 9)
        Me.cmbTagCount.Name = "cmbTagCount"
        Me.cmbTagCount.Size = New System.Drawing.Size(94, 24)
        Me.cmbTagCount.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(122, 9)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(170, 23)
        Me.Label10.TabIndex = 136
        Me.Label10.Text = "Unit / Sub Unit Count"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label10.Visible = False
        '
        'cmbUnitSubUnitCount
        '
        Me.cmbUnitSubUnitCount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbUnitSubUnitCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUnitSubUnitCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbUnitSubUnitCount.FormattingEnabled = True
        Me.cmbUnitSubUnitCount.Items.AddRange(New Object() {"NA", "1", "2", "3", "4", "5", "10", "15", "20", "25", "30", "35", "40", "45", "50", "75", "100", "125", "150", "175", "200", "225", "250", "275", "300", "325", "350", "375", "400"})
        Me.cmbUnitSubUnitCount.Location = New System.Drawing.Point(320, 9)
        Me.cmbUnitSubUnitCount.Name = "cmbUnitSubUnitCount"
        Me.cmbUnitSubUnitCount.Size = New System.Drawing.Size(96, 24)
        Me.cmbUnitSubUnitCount.TabIndex = 1
        Me.cmbUnitSubUnitCount.Visible = False
        '
        'lblLastModification
        '
        Me.lblLastModification.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastModification.Location = New System.Drawing.Point(338, 438)
        Me.lblLastModification.Name = "lblLastModification"
        Me.lblLastModification.Size = New System.Drawing.Size(321, 16)
        Me.lblLastModification.TabIndex = 182
        '
        'pnlSave
        '
        Me.pnlSave.Controls.Add(Me.cmdRefresh)
        Me.pnlSave.Controls.Add(Me.cmdClose)
        Me.pnlSave.Controls.Add(Me.cmdUpdate)
        Me.pnlSave.Location = New System.Drawing.Point(262, 649)
        Me.pnlSave.Name = "pnlSave"
        Me.pnlSave.Size = New System.Drawing.Size(280, 60)
        Me.pnlSave.TabIndex = 5
        '
        'cmdRefresh
        '
        Me.cmdRefresh.BackColor = System.Drawing.Color.Transparent
        Me.cmdRefresh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdRefresh.FlatAppearance.BorderSize = 0
        Me.cmdRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefresh.ForeColor = System.Drawing.Color.Black
        Me.cmdRefresh.Image = CType(resources.GetObject("cmdRefresh.Image"), System.Drawing.Image)
        Me.cmdRefresh.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdRefresh.Location = New System.Drawing.Point(100, 4)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(74, 53)
        Me.cmdRefresh.TabIndex = 1
        Me.cmdRefresh.Text = "&Refresh"
        Me.cmdRefresh.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdRefresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.cmdRefresh, "REFRESH (DISCARD CHANGES)")
        Me.cmdRefresh.UseVisualStyleBackColor = False
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.Transparent
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdClose.FlatAppearance.BorderSize = 0
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.Black
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdClose.Location = New System.Drawing.Point(197, 6)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(74, 49)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'cmdUpdate
        '
        Me.cmdUpdate.BackColor = System.Drawing.Color.Transparent
        Me.cmdUpdate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdUpdate.FlatAppearance.BorderSize = 0
        Me.cmdUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUpdate.ForeColor = System.Drawing.Color.Black
        Me.cmdUpdate.Image = CType(resources.GetObject("cmdUpdate.Image"), System.Drawing.Image)
        Me.cmdUpdate.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdUpdate.Location = New System.Drawing.Point(4, 6)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(74, 49)
        Me.cmdUpdate.TabIndex = 0
        Me.cmdUpdate.Text = "&Update"
        Me.cmdUpdate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.cmdUpdate, "UPDATE CONFIGURATION")
        Me.cmdUpdate.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        '
        'cmdSQLServer
        '
        Me.cmdSQLServer.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdSQLServer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSQLServer.FlatAppearance.BorderSize = 0
        Me.cmdSQLServer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSQLServer.Image = CType(resources.GetObject("cmdSQLServer.Image"), System.Drawing.Image)
        Me.cmdSQLServer.Location = New System.Drawing.Point(408, 47)
        Me.cmdSQLServer.Name = "cmdSQLServer"
        Me.cmdSQLServer.Size = New System.Drawing.Size(34, 36)
        Me.cmdSQLServer.TabIndex = 137
        Me.ToolTip1.SetToolTip(Me.cmdSQLServer, "CLICK HERE TO FETCH SQL SERVER INSTANCE")
        Me.cmdSQLServer.UseVisualStyleBackColor = True
        '
        'grpLevel3
        '
        Me.grpLevel3.Controls.Add(Me.txtUnit)
        Me.grpLevel3.Controls.Add(Me.Label9)
        Me.grpLevel3.Controls.Add(Me.txtProduct)
        Me.grpLevel3.Controls.Add(Me.Label11)
        Me.grpLevel3.Controls.Add(Me.Label13)
        Me.grpLevel3.Controls.Add(Me.txtSubUnit)
        Me.grpLevel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLevel3.Location = New System.Drawing.Point(14, 359)
        Me.grpLevel3.Margin = New System.Windows.Forms.Padding(2)
        Me.grpLevel3.Name = "grpLevel3"
        Me.grpLevel3.Padding = New System.Windows.Forms.Padding(2)
        Me.grpLevel3.Size = New System.Drawing.Size(788, 79)
        Me.grpLevel3.TabIndex = 1
        Me.grpLevel3.TabStop = False
        Me.grpLevel3.Text = "Unit / Sub Unit / Product Classification"
        '
        'txtUnit
        '
        Me.txtUnit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUnit.Location = New System.Drawing.Point(76, 22)
        Me.txtUnit.MaxLength = 100
        Me.txtUnit.Name = "txtUnit"
        Me.txtUnit.Size = New System.Drawing.Size(270, 22)
        Me.txtUnit.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(424, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(54, 16)
        Me.Label9.TabIndex = 55
        Me.Label9.Text = "Product"
        '
        'txtProduct
        '
        Me.txtProduct.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProduct.Location = New System.Drawing.Point(481, 27)
        Me.txtProduct.MaxLength = 100
        Me.txtProduct.Name = "txtProduct"
        Me.txtProduct.Size = New System.Drawing.Size(270, 22)
        Me.txtProduct.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(7, 52)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(58, 16)
        Me.Label11.TabIndex = 52
        Me.Label11.Text = "Sub Unit"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(32, 27)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 16)
        Me.Label13.TabIndex = 53
        Me.Label13.Text = "Unit"
        '
        'txtSubUnit
        '
        Me.txtSubUnit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSubUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSubUnit.Location = New System.Drawing.Point(75, 50)
        Me.txtSubUnit.MaxLength = 100
        Me.txtSubUnit.Name = "txtSubUnit"
        Me.txtSubUnit.Size = New System.Drawing.Size(270, 22)
        Me.txtSubUnit.TabIndex = 1
        '
        'cmbFullScreenApperance
        '
        Me.cmbFullScreenApperance.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbFullScreenApperance.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFullScreenApperance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFullScreenApperance.FormattingEnabled = True
        Me.cmbFullScreenApperance.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbFullScreenApperance.Location = New System.Drawing.Point(155, 3)
        Me.cmbFullScreenApperance.Name = "cmbFullScreenApperance"
        Me.cmbFullScreenApperance.Size = New System.Drawing.Size(96, 24)
        Me.cmbFullScreenApperance.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(3, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(145, 16)
        Me.Label3.TabIndex = 140
        Me.Label3.Text = "Full Screen Apperance"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbAllowResize
        '
        Me.cmbAllowResize.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbAllowResize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAllowResize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAllowResize.FormattingEnabled = True
        Me.cmbAllowResize.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbAllowResize.Location = New System.Drawing.Point(343, 3)
        Me.cmbAllowResize.Name = "cmbAllowResize"
        Me.cmbAllowResize.Size = New System.Drawing.Size(96, 24)
        Me.cmbAllowResize.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(258, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 16)
        Me.Label4.TabIndex = 139
        Me.Label4.Text = "All Resizing"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpSQL
        '
        Me.grpSQL.Controls.Add(Me.txtDatabase)
        Me.grpSQL.Controls.Add(Me.cmdSQLServer)
        Me.grpSQL.Controls.Add(Me.cmbAuthentication)
        Me.grpSQL.Controls.Add(Me.Label14)
        Me.grpSQL.Controls.Add(Me.txtSQLUserName)
        Me.grpSQL.Controls.Add(Me.txtSQLPassword)
        Me.grpSQL.Controls.Add(Me.Label15)
        Me.grpSQL.Controls.Add(Me.Label16)
        Me.grpSQL.Controls.Add(Me.Label17)
        Me.grpSQL.Controls.Add(Me.cmbSQLServer)
        Me.grpSQL.Controls.Add(Me.cmdConnectivitySQL)
        Me.grpSQL.Controls.Add(Me.txtPort)
        Me.grpSQL.Controls.Add(Me.Label20)
        Me.grpSQL.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSQL.Location = New System.Drawing.Point(10, 516)
        Me.grpSQL.Margin = New System.Windows.Forms.Padding(2)
        Me.grpSQL.Name = "grpSQL"
        Me.grpSQL.Padding = New System.Windows.Forms.Padding(2)
        Me.grpSQL.Size = New System.Drawing.Size(788, 124)
        Me.grpSQL.TabIndex = 4
        Me.grpSQL.TabStop = False
        Me.grpSQL.Text = "SQL Server Details for Audit Storage"
        '
        'txtDatabase
        '
        Me.txtDatabase.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatabase.Location = New System.Drawing.Point(555, 22)
        Me.txtDatabase.MaxLength = 25
        Me.txtDatabase.Name = "txtDatabase"
        Me.txtDatabase.Size = New System.Drawing.Size(180, 22)
        Me.txtDatabase.TabIndex = 138
        Me.txtDatabase.Text = "iRAS_Audit_Log"
        Me.txtDatabase.Visible = False
        '
        'cmbAuthentication
        '
        Me.cmbAuthentication.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbAuthentication.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAuthentication.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAuthentication.FormattingEnabled = True
        Me.cmbAuthentication.Items.AddRange(New Object() {"Windows", "SQL"})
        Me.cmbAuthentication.Location = New System.Drawing.Point(133, 24)
        Me.cmbAuthentication.Name = "cmbAuthentication"
        Me.cmbAuthentication.Size = New System.Drawing.Size(142, 24)
        Me.cmbAuthentication.TabIndex = 0
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(33, 31)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 16)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "Authentication*"
        '
        'txtSQLUserName
        '
        Me.txtSQLUserName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSQLUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLUserName.Location = New System.Drawing.Point(133, 89)
        Me.txtSQLUserName.MaxLength = 128
        Me.txtSQLUserName.Name = "txtSQLUserName"
        Me.txtSQLUserName.Size = New System.Drawing.Size(180, 22)
        Me.txtSQLUserName.TabIndex = 3
        '
        'txtSQLPassword
        '
        Me.txtSQLPassword.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSQLPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLPassword.Location = New System.Drawing.Point(391, 89)
        Me.txtSQLPassword.MaxLength = 25
        Me.txtSQLPassword.Name = "txtSQLPassword"
        Me.txtSQLPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSQLPassword.Size = New System.Drawing.Size(180, 22)
        Me.txtSQLPassword.TabIndex = 4
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(46, 59)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(82, 16)
        Me.Label15.TabIndex = 51
        Me.Label15.Text = "SQL Server*"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(49, 93)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(82, 16)
        Me.Label16.TabIndex = 53
        Me.Label16.Text = "User Name*"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(318, 93)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(73, 16)
        Me.Label17.TabIndex = 54
        Me.Label17.Text = "Password*"
        '
        'cmbSQLServer
        '
        Me.cmbSQLServer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbSQLServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSQLServer.FormattingEnabled = True
        Me.cmbSQLServer.Location = New System.Drawing.Point(133, 54)
        Me.cmbSQLServer.Name = "cmbSQLServer"
        Me.cmbSQLServer.Size = New System.Drawing.Size(270, 24)
        Me.cmbSQLServer.TabIndex = 1
        '
        'cmdConnectivitySQL
        '
        Me.cmdConnectivitySQL.BackColor = System.Drawing.Color.Transparent
        Me.cmdConnectivitySQL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdConnectivitySQL.FlatAppearance.BorderSize = 0
        Me.cmdConnectivitySQL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdConnectivitySQL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConnectivitySQL.ForeColor = System.Drawing.Color.Black
        Me.cmdConnectivitySQL.Image = CType(resources.GetObject("cmdConnectivitySQL.Image"), System.Drawing.Image)
        Me.cmdConnectivitySQL.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdConnectivitySQL.Location = New System.Drawing.Point(299, 20)
        Me.cmdConnectivitySQL.Name = "cmdConnectivitySQL"
        Me.cmdConnectivitySQL.Size = New System.Drawing.Size(184, 29)
        Me.cmdConnectivitySQL.TabIndex = 5
        Me.cmdConnectivitySQL.Text = "&Check Connectivity"
        Me.cmdConnectivitySQL.UseVisualStyleBackColor = False
        '
        'txtPort
        '
        Me.txtPort.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPort.Location = New System.Drawing.Point(490, 57)
        Me.txtPort.MaxLength = 4
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(85, 22)
        Me.txtPort.TabIndex = 2
        Me.txtPort.Text = "1433"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(449, 57)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(37, 16)
        Me.Label20.TabIndex = 91
        Me.Label20.Text = "Port*"
        '
        'cmbAuditLog
        '
        Me.cmbAuditLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbAuditLog.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAuditLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAuditLog.FormattingEnabled = True
        Me.cmbAuditLog.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbAuditLog.Location = New System.Drawing.Point(517, 3)
        Me.cmbAuditLog.Name = "cmbAuditLog"
        Me.cmbAuditLog.Size = New System.Drawing.Size(96, 24)
        Me.cmbAuditLog.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(446, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 16)
        Me.Label5.TabIndex = 282
        Me.Label5.Text = "Audit Log"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbPrintLog
        '
        Me.cmbPrintLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbPrintLog.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrintLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPrintLog.FormattingEnabled = True
        Me.cmbPrintLog.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbPrintLog.Location = New System.Drawing.Point(687, 3)
        Me.cmbPrintLog.Name = "cmbPrintLog"
        Me.cmbPrintLog.Size = New System.Drawing.Size(96, 24)
        Me.cmbPrintLog.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(620, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(60, 16)
        Me.Label12.TabIndex = 284
        Me.Label12.Text = "Print Log"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSettings
        '
        Me.pnlSettings.Controls.Add(Me.cmbAllowPrint)
        Me.pnlSettings.Controls.Add(Me.Label21)
        Me.pnlSettings.Controls.Add(Me.cmbAllowSave)
        Me.pnlSettings.Controls.Add(Me.Label22)
        Me.pnlSettings.Controls.Add(Me.cmbPrintLog)
        Me.pnlSettings.Controls.Add(Me.Label3)
        Me.pnlSettings.Controls.Add(Me.Label12)
        Me.pnlSettings.Controls.Add(Me.cmbFullScreenApperance)
        Me.pnlSettings.Controls.Add(Me.cmbAuditLog)
        Me.pnlSettings.Controls.Add(Me.Label4)
        Me.pnlSettings.Controls.Add(Me.Label5)
        Me.pnlSettings.Controls.Add(Me.cmbAllowResize)
        Me.pnlSettings.Location = New System.Drawing.Point(10, 444)
        Me.pnlSettings.Name = "pnlSettings"
        Me.pnlSettings.Size = New System.Drawing.Size(787, 67)
        Me.pnlSettings.TabIndex = 285
        '
        'cmbAllowPrint
        '
        Me.cmbAllowPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbAllowPrint.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAllowPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAllowPrint.FormattingEnabled = True
        Me.cmbAllowPrint.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbAllowPrint.Location = New System.Drawing.Point(343, 36)
        Me.cmbAllowPrint.Name = "cmbAllowPrint"
        Me.cmbAllowPrint.Size = New System.Drawing.Size(96, 24)
        Me.cmbAllowPrint.TabIndex = 5
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(258, 40)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(69, 16)
        Me.Label21.TabIndex = 288
        Me.Label21.Text = "Allow Print"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbAllowSave
        '
        Me.cmbAllowSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbAllowSave.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAllowSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAllowSave.FormattingEnabled = True
        Me.cmbAllowSave.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbAllowSave.Location = New System.Drawing.Point(155, 36)
        Me.cmbAllowSave.Name = "cmbAllowSave"
        Me.cmbAllowSave.Size = New System.Drawing.Size(96, 24)
        Me.cmbAllowSave.TabIndex = 4
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(3, 40)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(75, 16)
        Me.Label22.TabIndex = 287
        Me.Label22.Text = "Allow Save"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Report_Module_Setup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(820, 710)
        Me.Controls.Add(Me.pnlSettings)
        Me.Controls.Add(Me.grpSQL)
        Me.Controls.Add(Me.grpLevel3)
        Me.Controls.Add(Me.pnlSave)
        Me.Controls.Add(Me.pnlOPC)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Report_Module_Setup"
        Me.Text = "REPORT MODULES SETUP"
        Me.pnlOPC.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.pnlSave.ResumeLayout(False)
        Me.grpLevel3.ResumeLayout(False)
        Me.grpLevel3.PerformLayout()
        Me.grpSQL.ResumeLayout(False)
        Me.grpSQL.PerformLayout()
        Me.pnlSettings.ResumeLayout(False)
        Me.pnlSettings.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlOPC As System.Windows.Forms.Panel
    Friend WithEvents pnlSave As System.Windows.Forms.Panel
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents lblLastModification As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkDataLog As System.Windows.Forms.CheckBox
    Friend WithEvents chkBatch As System.Windows.Forms.CheckBox
    Friend WithEvents chkShift As System.Windows.Forms.CheckBox
    Friend WithEvents UsernameLabel As System.Windows.Forms.Label
    Friend WithEvents txtProductKey As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtActivationKey As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkESignature As System.Windows.Forms.CheckBox
    Friend WithEvents chkAudit As System.Windows.Forms.CheckBox
    Friend WithEvents chkAlarm As System.Windows.Forms.CheckBox
    Friend WithEvents chkMKT As System.Windows.Forms.CheckBox
    Friend WithEvents txtProductCode As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbTagCount As System.Windows.Forms.ComboBox
    Friend WithEvents cmbClientInstallation As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents grpLevel3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtProduct As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtSubUnit As System.Windows.Forms.TextBox
    Friend WithEvents txtUnit As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmbUnitSubUnitCount As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtSH As System.Windows.Forms.TextBox
    Friend WithEvents txtAU As System.Windows.Forms.TextBox
    Friend WithEvents txtAL As System.Windows.Forms.TextBox
    Friend WithEvents txtMKT As System.Windows.Forms.TextBox
    Friend WithEvents txtDL As System.Windows.Forms.TextBox
    Friend WithEvents txtBH As System.Windows.Forms.TextBox
    Friend WithEvents cmbFullScreenApperance As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbAllowResize As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grpSQL As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSQLServer As System.Windows.Forms.Button
    Friend WithEvents cmbAuthentication As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtSQLUserName As System.Windows.Forms.TextBox
    Friend WithEvents txtSQLPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cmbSQLServer As System.Windows.Forms.ComboBox
    Friend WithEvents cmdConnectivitySQL As System.Windows.Forms.Button
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cmbAuditLog As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbPrintLog As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtDatabase As System.Windows.Forms.TextBox
    Friend WithEvents pnlSettings As System.Windows.Forms.Panel
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents chkBackupUtility As System.Windows.Forms.CheckBox
    Friend WithEvents chkReportSchedular As System.Windows.Forms.CheckBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cmbAllowPrint As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cmbAllowSave As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents btnCreateTempLiscence As System.Windows.Forms.Button
End Class
