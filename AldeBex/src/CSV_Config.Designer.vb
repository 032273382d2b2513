<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CSV_Config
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CSV_Config))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.cmdFilePath = New System.Windows.Forms.Button()
        Me.cmdProcessFile = New System.Windows.Forms.Button()
        Me.cmdFolderPath = New System.Windows.Forms.Button()
        Me.cmdAddrecords = New System.Windows.Forms.Button()
        Me.cmdSQLServer = New System.Windows.Forms.Button()
        Me.cmdDeleteRecord = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lblFormName = New System.Windows.Forms.Label()
        Me.txtRecordId = New System.Windows.Forms.TextBox()
        Me.cmbAuthentication = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSQLUserName = New System.Windows.Forms.TextBox()
        Me.txtSQLPassword = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmdConnectivitySQL = New System.Windows.Forms.Button()
        Me.cmdTagPriority = New System.Windows.Forms.Button()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSQLAlias = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlSQL = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtFTPPassword = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtFTPUserName = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtFTPUrl = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtSourceFileId = New System.Windows.Forms.TextBox()
        Me.txtFileFolderpath = New System.Windows.Forms.TextBox()
        Me.cmbUnit = New System.Windows.Forms.ComboBox()
        Me.lblUnit = New System.Windows.Forms.Label()
        Me.grdFilepath = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmbDateTimeCol = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbPollSchedule = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtTimeOffSet = New System.Windows.Forms.TextBox()
        Me.cmbSQLServer = New System.Windows.Forms.ComboBox()
        Me.grpCSV = New System.Windows.Forms.GroupBox()
        Me.cmbFileAction = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtFileName = New System.Windows.Forms.TextBox()
        Me.txtFilePath = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.grdCSVStructure = New System.Windows.Forms.DataGridView()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtSperator = New System.Windows.Forms.TextBox()
        Me.lblLastModification = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.lblFTPNote = New System.Windows.Forms.Label()
        Me.pnlSQL.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdFilepath, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.grpCSV.SuspendLayout()
        CType(Me.grdCSVStructure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        '
        'Button1
        '
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(1034, 135)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 23)
        Me.Button1.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.Button1, "SQL Alias Name for Reference")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(1142, 225)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(25, 23)
        Me.Button2.TabIndex = 95
        Me.ToolTip1.SetToolTip(Me.Button2, "Recommended Port" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1. 1433" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2. 4433")
        Me.Button2.UseVisualStyleBackColor = True
        '
        'cmdFilePath
        '
        Me.cmdFilePath.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdFilePath.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdFilePath.FlatAppearance.BorderSize = 0
        Me.cmdFilePath.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFilePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFilePath.Image = CType(resources.GetObject("cmdFilePath.Image"), System.Drawing.Image)
        Me.cmdFilePath.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFilePath.Location = New System.Drawing.Point(482, 22)
        Me.cmdFilePath.Name = "cmdFilePath"
        Me.cmdFilePath.Size = New System.Drawing.Size(165, 36)
        Me.cmdFilePath.TabIndex = 243
        Me.cmdFilePath.Text = "Browse File Format"
        Me.cmdFilePath.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdFilePath, "CLICK HERE TO FETCH SQL SERVER INSTANCE")
        Me.cmdFilePath.UseVisualStyleBackColor = True
        '
        'cmdProcessFile
        '
        Me.cmdProcessFile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdProcessFile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdProcessFile.FlatAppearance.BorderSize = 0
        Me.cmdProcessFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdProcessFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cmdProcessFile.Image = CType(resources.GetObject("cmdProcessFile.Image"), System.Drawing.Image)
        Me.cmdProcessFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdProcessFile.Location = New System.Drawing.Point(984, 22)
        Me.cmdProcessFile.Name = "cmdProcessFile"
        Me.cmdProcessFile.Size = New System.Drawing.Size(164, 36)
        Me.cmdProcessFile.TabIndex = 242
        Me.cmdProcessFile.Text = "Get File Structure"
        Me.cmdProcessFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdProcessFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdProcessFile, "CLICK TO GET FILE STRUCTURE")
        Me.cmdProcessFile.UseVisualStyleBackColor = True
        '
        'cmdFolderPath
        '
        Me.cmdFolderPath.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdFolderPath.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdFolderPath.FlatAppearance.BorderSize = 0
        Me.cmdFolderPath.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFolderPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFolderPath.Image = CType(resources.GetObject("cmdFolderPath.Image"), System.Drawing.Image)
        Me.cmdFolderPath.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFolderPath.Location = New System.Drawing.Point(28, 182)
        Me.cmdFolderPath.Name = "cmdFolderPath"
        Me.cmdFolderPath.Size = New System.Drawing.Size(136, 36)
        Me.cmdFolderPath.TabIndex = 256
        Me.cmdFolderPath.Text = "Folder Path"
        Me.cmdFolderPath.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdFolderPath, "CLICK HERE TO FETCH SQL SERVER INSTANCE")
        Me.cmdFolderPath.UseVisualStyleBackColor = True
        '
        'cmdAddrecords
        '
        Me.cmdAddrecords.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdAddrecords.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdAddrecords.FlatAppearance.BorderSize = 0
        Me.cmdAddrecords.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAddrecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddrecords.Image = CType(resources.GetObject("cmdAddrecords.Image"), System.Drawing.Image)
        Me.cmdAddrecords.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAddrecords.Location = New System.Drawing.Point(179, 182)
        Me.cmdAddrecords.Name = "cmdAddrecords"
        Me.cmdAddrecords.Size = New System.Drawing.Size(136, 36)
        Me.cmdAddrecords.TabIndex = 257
        Me.cmdAddrecords.Text = "Add Record"
        Me.cmdAddrecords.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdAddrecords, "CLICK HERE TO FETCH SQL SERVER INSTANCE")
        Me.cmdAddrecords.UseVisualStyleBackColor = True
        '
        'cmdSQLServer
        '
        Me.cmdSQLServer.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdSQLServer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSQLServer.FlatAppearance.BorderSize = 0
        Me.cmdSQLServer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSQLServer.Image = CType(resources.GetObject("cmdSQLServer.Image"), System.Drawing.Image)
        Me.cmdSQLServer.Location = New System.Drawing.Point(969, 15)
        Me.cmdSQLServer.Name = "cmdSQLServer"
        Me.cmdSQLServer.Size = New System.Drawing.Size(34, 36)
        Me.cmdSQLServer.TabIndex = 137
        Me.ToolTip1.SetToolTip(Me.cmdSQLServer, "CLICK HERE TO FETCH SQL SERVER INSTANCE")
        Me.cmdSQLServer.UseVisualStyleBackColor = True
        '
        'cmdDeleteRecord
        '
        Me.cmdDeleteRecord.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdDeleteRecord.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdDeleteRecord.FlatAppearance.BorderSize = 0
        Me.cmdDeleteRecord.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDeleteRecord.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteRecord.Image = CType(resources.GetObject("cmdDeleteRecord.Image"), System.Drawing.Image)
        Me.cmdDeleteRecord.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDeleteRecord.Location = New System.Drawing.Point(330, 182)
        Me.cmdDeleteRecord.Name = "cmdDeleteRecord"
        Me.cmdDeleteRecord.Size = New System.Drawing.Size(136, 36)
        Me.cmdDeleteRecord.TabIndex = 258
        Me.cmdDeleteRecord.Text = "Delete Record"
        Me.cmdDeleteRecord.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdDeleteRecord, "CLICK HERE TO FETCH SQL SERVER INSTANCE")
        Me.cmdDeleteRecord.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(1, 66)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(1148, 1)
        Me.Label21.TabIndex = 92
        Me.Label21.Text = "Label21"
        '
        'lblFormName
        '
        Me.lblFormName.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormName.Location = New System.Drawing.Point(6, 9)
        Me.lblFormName.Name = "lblFormName"
        Me.lblFormName.Size = New System.Drawing.Size(535, 57)
        Me.lblFormName.TabIndex = 91
        Me.lblFormName.Text = "Tag Path*"
        Me.lblFormName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRecordId
        '
        Me.txtRecordId.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtRecordId.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRecordId.Location = New System.Drawing.Point(478, 672)
        Me.txtRecordId.Name = "txtRecordId"
        Me.txtRecordId.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtRecordId.Size = New System.Drawing.Size(65, 22)
        Me.txtRecordId.TabIndex = 94
        Me.txtRecordId.Visible = False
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
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(33, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Authentication*"
        '
        'txtSQLUserName
        '
        Me.txtSQLUserName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSQLUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLUserName.Location = New System.Drawing.Point(133, 57)
        Me.txtSQLUserName.MaxLength = 128
        Me.txtSQLUserName.Name = "txtSQLUserName"
        Me.txtSQLUserName.Size = New System.Drawing.Size(243, 22)
        Me.txtSQLUserName.TabIndex = 4
        '
        'txtSQLPassword
        '
        Me.txtSQLPassword.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSQLPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLPassword.Location = New System.Drawing.Point(468, 58)
        Me.txtSQLPassword.MaxLength = 25
        Me.txtSQLPassword.Name = "txtSQLPassword"
        Me.txtSQLPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSQLPassword.Size = New System.Drawing.Size(217, 22)
        Me.txtSQLPassword.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(614, 27)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 16)
        Me.Label4.TabIndex = 51
        Me.Label4.Text = "SQL Server*"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(49, 59)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 16)
        Me.Label6.TabIndex = 53
        Me.Label6.Text = "User Name*"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(382, 59)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(73, 16)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Password*"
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
        Me.cmdConnectivitySQL.Location = New System.Drawing.Point(837, 57)
        Me.cmdConnectivitySQL.Name = "cmdConnectivitySQL"
        Me.cmdConnectivitySQL.Size = New System.Drawing.Size(179, 29)
        Me.cmdConnectivitySQL.TabIndex = 1
        Me.cmdConnectivitySQL.Text = "&Check Connectivity"
        Me.cmdConnectivitySQL.UseVisualStyleBackColor = False
        '
        'cmdTagPriority
        '
        Me.cmdTagPriority.BackColor = System.Drawing.Color.Transparent
        Me.cmdTagPriority.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdTagPriority.FlatAppearance.BorderSize = 0
        Me.cmdTagPriority.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTagPriority.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTagPriority.ForeColor = System.Drawing.Color.Black
        Me.cmdTagPriority.Image = CType(resources.GetObject("cmdTagPriority.Image"), System.Drawing.Image)
        Me.cmdTagPriority.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdTagPriority.Location = New System.Drawing.Point(175, 605)
        Me.cmdTagPriority.Name = "cmdTagPriority"
        Me.cmdTagPriority.Size = New System.Drawing.Size(29, 21)
        Me.cmdTagPriority.TabIndex = 89
        Me.cmdTagPriority.UseVisualStyleBackColor = False
        Me.cmdTagPriority.Visible = False
        '
        'txtPort
        '
        Me.txtPort.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPort.Location = New System.Drawing.Point(730, 59)
        Me.txtPort.MaxLength = 4
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(102, 22)
        Me.txtPort.TabIndex = 6
        Me.txtPort.Text = "1433"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(689, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 16)
        Me.Label1.TabIndex = 91
        Me.Label1.Text = "Port*"
        '
        'txtSQLAlias
        '
        Me.txtSQLAlias.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSQLAlias.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLAlias.Location = New System.Drawing.Point(358, 24)
        Me.txtSQLAlias.MaxLength = 50
        Me.txtSQLAlias.Name = "txtSQLAlias"
        Me.txtSQLAlias.Size = New System.Drawing.Size(243, 22)
        Me.txtSQLAlias.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(281, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 93
        Me.Label2.Text = "SQL Alias*"
        '
        'pnlSQL
        '
        Me.pnlSQL.Controls.Add(Me.GroupBox2)
        Me.pnlSQL.Controls.Add(Me.GroupBox1)
        Me.pnlSQL.Controls.Add(Me.grpCSV)
        Me.pnlSQL.Controls.Add(Me.lblLastModification)
        Me.pnlSQL.Controls.Add(Me.Button2)
        Me.pnlSQL.Controls.Add(Me.Button1)
        Me.pnlSQL.Controls.Add(Me.cmdTagPriority)
        Me.pnlSQL.Location = New System.Drawing.Point(4, 67)
        Me.pnlSQL.Name = "pnlSQL"
        Me.pnlSQL.Size = New System.Drawing.Size(1147, 569)
        Me.pnlSQL.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblFTPNote)
        Me.GroupBox2.Controls.Add(Me.txtFTPPassword)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.txtFTPUserName)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.txtFTPUrl)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.txtSourceFileId)
        Me.GroupBox2.Controls.Add(Me.cmdDeleteRecord)
        Me.GroupBox2.Controls.Add(Me.cmdAddrecords)
        Me.GroupBox2.Controls.Add(Me.cmdFolderPath)
        Me.GroupBox2.Controls.Add(Me.txtFileFolderpath)
        Me.GroupBox2.Controls.Add(Me.cmbUnit)
        Me.GroupBox2.Controls.Add(Me.lblUnit)
        Me.GroupBox2.Controls.Add(Me.grdFilepath)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(7, 338)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Size = New System.Drawing.Size(1012, 223)
        Me.GroupBox2.TabIndex = 280
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "CSV File Format"
        '
        'txtFTPPassword
        '
        Me.txtFTPPassword.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtFTPPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFTPPassword.Location = New System.Drawing.Point(337, 82)
        Me.txtFTPPassword.MaxLength = 50
        Me.txtFTPPassword.Name = "txtFTPPassword"
        Me.txtFTPPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtFTPPassword.Size = New System.Drawing.Size(129, 22)
        Me.txtFTPPassword.TabIndex = 255
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(241, 85)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(97, 16)
        Me.Label14.TabIndex = 284
        Me.Label14.Text = "FTP Password"
        '
        'txtFTPUserName
        '
        Me.txtFTPUserName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtFTPUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFTPUserName.Location = New System.Drawing.Point(112, 82)
        Me.txtFTPUserName.MaxLength = 50
        Me.txtFTPUserName.Name = "txtFTPUserName"
        Me.txtFTPUserName.Size = New System.Drawing.Size(129, 22)
        Me.txtFTPUserName.TabIndex = 254
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(6, 84)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(106, 16)
        Me.Label12.TabIndex = 282
        Me.Label12.Text = "FTP User Name"
        '
        'txtFTPUrl
        '
        Me.txtFTPUrl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtFTPUrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFTPUrl.Location = New System.Drawing.Point(112, 53)
        Me.txtFTPUrl.MaxLength = 50
        Me.txtFTPUrl.Name = "txtFTPUrl"
        Me.txtFTPUrl.Size = New System.Drawing.Size(353, 22)
        Me.txtFTPUrl.TabIndex = 253
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(58, 56)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(54, 16)
        Me.Label11.TabIndex = 280
        Me.Label11.Text = "FTP Url"
        '
        'txtSourceFileId
        '
        Me.txtSourceFileId.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSourceFileId.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSourceFileId.Location = New System.Drawing.Point(261, 6)
        Me.txtSourceFileId.MaxLength = 4
        Me.txtSourceFileId.Name = "txtSourceFileId"
        Me.txtSourceFileId.Size = New System.Drawing.Size(77, 22)
        Me.txtSourceFileId.TabIndex = 279
        Me.txtSourceFileId.Visible = False
        '
        'txtFileFolderpath
        '
        Me.txtFileFolderpath.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtFileFolderpath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFileFolderpath.Location = New System.Drawing.Point(112, 138)
        Me.txtFileFolderpath.MaxLength = 500
        Me.txtFileFolderpath.Multiline = True
        Me.txtFileFolderpath.Name = "txtFileFolderpath"
        Me.txtFileFolderpath.Size = New System.Drawing.Size(354, 44)
        Me.txtFileFolderpath.TabIndex = 252
        '
        'cmbUnit
        '
        Me.cmbUnit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbUnit.FormattingEnabled = True
        Me.cmbUnit.Location = New System.Drawing.Point(112, 23)
        Me.cmbUnit.Name = "cmbUnit"
        Me.cmbUnit.Size = New System.Drawing.Size(354, 25)
        Me.cmbUnit.TabIndex = 243
        '
        'lblUnit
        '
        Me.lblUnit.AutoSize = True
        Me.lblUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnit.Location = New System.Drawing.Point(8, 26)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(91, 16)
        Me.lblUnit.TabIndex = 244
        Me.lblUnit.Text = "Unit / Sub Unit"
        '
        'grdFilepath
        '
        Me.grdFilepath.AllowDrop = True
        Me.grdFilepath.AllowUserToAddRows = False
        Me.grdFilepath.AllowUserToOrderColumns = True
        Me.grdFilepath.AllowUserToResizeColumns = False
        Me.grdFilepath.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdFilepath.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdFilepath.ColumnHeadersHeight = 25
        Me.grdFilepath.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdFilepath.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdFilepath.DefaultCellStyle = DataGridViewCellStyle2
        Me.grdFilepath.Location = New System.Drawing.Point(478, 18)
        Me.grdFilepath.Name = "grdFilepath"
        Me.grdFilepath.RowHeadersWidth = 45
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdFilepath.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.grdFilepath.RowTemplate.Height = 50
        Me.grdFilepath.RowTemplate.ReadOnly = True
        Me.grdFilepath.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdFilepath.Size = New System.Drawing.Size(526, 190)
        Me.grdFilepath.TabIndex = 242
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdSQLServer)
        Me.GroupBox1.Controls.Add(Me.cmbDateTimeCol)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.cmbPollSchedule)
        Me.GroupBox1.Controls.Add(Me.cmbAuthentication)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtSQLUserName)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.txtSQLPassword)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtTimeOffSet)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.cmbSQLServer)
        Me.GroupBox1.Controls.Add(Me.cmdConnectivitySQL)
        Me.GroupBox1.Controls.Add(Me.txtPort)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtSQLAlias)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(5, 210)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Size = New System.Drawing.Size(1014, 124)
        Me.GroupBox1.TabIndex = 279
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "SQL Server Details for Data Storage"
        '
        'cmbDateTimeCol
        '
        Me.cmbDateTimeCol.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbDateTimeCol.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbDateTimeCol.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbDateTimeCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDateTimeCol.FormattingEnabled = True
        Me.cmbDateTimeCol.Location = New System.Drawing.Point(715, 89)
        Me.cmbDateTimeCol.Name = "cmbDateTimeCol"
        Me.cmbDateTimeCol.Size = New System.Drawing.Size(278, 24)
        Me.cmbDateTimeCol.TabIndex = 135
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(614, 93)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(96, 16)
        Me.Label13.TabIndex = 136
        Me.Label13.Text = "DateTime Col*"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(326, 89)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(130, 16)
        Me.Label9.TabIndex = 134
        Me.Label9.Text = "Poll Schedule (mins)"
        '
        'cmbPollSchedule
        '
        Me.cmbPollSchedule.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbPollSchedule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPollSchedule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.cmbPollSchedule.FormattingEnabled = True
        Me.cmbPollSchedule.Items.AddRange(New Object() {"1", "5", "10", "15", "30", "60", "90", "120", "180", "240"})
        Me.cmbPollSchedule.Location = New System.Drawing.Point(468, 87)
        Me.cmbPollSchedule.Name = "cmbPollSchedule"
        Me.cmbPollSchedule.Size = New System.Drawing.Size(139, 24)
        Me.cmbPollSchedule.TabIndex = 133
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(235, 87)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(62, 16)
        Me.Label19.TabIndex = 132
        Me.Label19.Text = "(Minutes)"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(46, 87)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(83, 16)
        Me.Label18.TabIndex = 131
        Me.Label18.Text = "Time OffSet*"
        '
        'txtTimeOffSet
        '
        Me.txtTimeOffSet.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtTimeOffSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTimeOffSet.Location = New System.Drawing.Point(133, 84)
        Me.txtTimeOffSet.MaxLength = 5
        Me.txtTimeOffSet.Name = "txtTimeOffSet"
        Me.txtTimeOffSet.Size = New System.Drawing.Size(100, 22)
        Me.txtTimeOffSet.TabIndex = 10
        Me.txtTimeOffSet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbSQLServer
        '
        Me.cmbSQLServer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbSQLServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSQLServer.FormattingEnabled = True
        Me.cmbSQLServer.Location = New System.Drawing.Point(700, 21)
        Me.cmbSQLServer.Name = "cmbSQLServer"
        Me.cmbSQLServer.Size = New System.Drawing.Size(270, 24)
        Me.cmbSQLServer.TabIndex = 2
        '
        'grpCSV
        '
        Me.grpCSV.Controls.Add(Me.cmbFileAction)
        Me.grpCSV.Controls.Add(Me.Label10)
        Me.grpCSV.Controls.Add(Me.txtFileName)
        Me.grpCSV.Controls.Add(Me.txtFilePath)
        Me.grpCSV.Controls.Add(Me.Label5)
        Me.grpCSV.Controls.Add(Me.cmdProcessFile)
        Me.grpCSV.Controls.Add(Me.grdCSVStructure)
        Me.grpCSV.Controls.Add(Me.Label8)
        Me.grpCSV.Controls.Add(Me.cmdFilePath)
        Me.grpCSV.Controls.Add(Me.txtSperator)
        Me.grpCSV.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCSV.Location = New System.Drawing.Point(7, 8)
        Me.grpCSV.Margin = New System.Windows.Forms.Padding(2)
        Me.grpCSV.Name = "grpCSV"
        Me.grpCSV.Padding = New System.Windows.Forms.Padding(2)
        Me.grpCSV.Size = New System.Drawing.Size(1136, 197)
        Me.grpCSV.TabIndex = 278
        Me.grpCSV.TabStop = False
        Me.grpCSV.Text = "CSV File Format"
        '
        'cmbFileAction
        '
        Me.cmbFileAction.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbFileAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFileAction.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFileAction.FormattingEnabled = True
        Me.cmbFileAction.Items.AddRange(New Object() {"Move", "Copy"})
        Me.cmbFileAction.Location = New System.Drawing.Point(734, 27)
        Me.cmbFileAction.Name = "cmbFileAction"
        Me.cmbFileAction.Size = New System.Drawing.Size(88, 24)
        Me.cmbFileAction.TabIndex = 187
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(654, 32)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(75, 16)
        Me.Label10.TabIndex = 280
        Me.Label10.Text = "File Action*"
        '
        'txtFileName
        '
        Me.txtFileName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtFileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFileName.Location = New System.Drawing.Point(1055, 55)
        Me.txtFileName.MaxLength = 4
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(77, 22)
        Me.txtFileName.TabIndex = 278
        Me.txtFileName.Visible = False
        '
        'txtFilePath
        '
        Me.txtFilePath.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtFilePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilePath.Location = New System.Drawing.Point(131, 15)
        Me.txtFilePath.MaxLength = 25
        Me.txtFilePath.Multiline = True
        Me.txtFilePath.Name = "txtFilePath"
        Me.txtFilePath.ReadOnly = True
        Me.txtFilePath.Size = New System.Drawing.Size(345, 51)
        Me.txtFilePath.TabIndex = 186
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(18, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(115, 16)
        Me.Label5.TabIndex = 52
        Me.Label5.Text = "Sample CSV File*"
        '
        'grdCSVStructure
        '
        Me.grdCSVStructure.AllowDrop = True
        Me.grdCSVStructure.AllowUserToAddRows = False
        Me.grdCSVStructure.AllowUserToOrderColumns = True
        Me.grdCSVStructure.AllowUserToResizeColumns = False
        Me.grdCSVStructure.AllowUserToResizeRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdCSVStructure.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.grdCSVStructure.ColumnHeadersHeight = 25
        Me.grdCSVStructure.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdCSVStructure.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdCSVStructure.DefaultCellStyle = DataGridViewCellStyle5
        Me.grdCSVStructure.Location = New System.Drawing.Point(5, 72)
        Me.grdCSVStructure.Name = "grdCSVStructure"
        Me.grdCSVStructure.RowHeadersWidth = 45
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdCSVStructure.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.grdCSVStructure.RowTemplate.Height = 50
        Me.grdCSVStructure.RowTemplate.ReadOnly = True
        Me.grdCSVStructure.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdCSVStructure.Size = New System.Drawing.Size(1131, 115)
        Me.grdCSVStructure.TabIndex = 241
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(828, 32)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 16)
        Me.Label8.TabIndex = 277
        Me.Label8.Text = "Separator"
        '
        'txtSperator
        '
        Me.txtSperator.AcceptsTab = True
        Me.txtSperator.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSperator.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSperator.Location = New System.Drawing.Point(896, 29)
        Me.txtSperator.MaxLength = 4
        Me.txtSperator.Multiline = True
        Me.txtSperator.Name = "txtSperator"
        Me.txtSperator.Size = New System.Drawing.Size(77, 20)
        Me.txtSperator.TabIndex = 276
        Me.txtSperator.Text = ","
        '
        'lblLastModification
        '
        Me.lblLastModification.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastModification.Location = New System.Drawing.Point(640, 453)
        Me.lblLastModification.Name = "lblLastModification"
        Me.lblLastModification.Size = New System.Drawing.Size(321, 16)
        Me.lblLastModification.TabIndex = 109
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'lblFTPNote
        '
        Me.lblFTPNote.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFTPNote.Location = New System.Drawing.Point(4, 107)
        Me.lblFTPNote.Name = "lblFTPNote"
        Me.lblFTPNote.Size = New System.Drawing.Size(471, 30)
        Me.lblFTPNote.TabIndex = 285
        Me.lblFTPNote.Text = "If FTP is Applicable then please mention FTP Folder path else mention Computer path" & _
    " where File will be dumpped."
        '
        'CSV_Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1047, 639)
        Me.Controls.Add(Me.txtRecordId)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.lblFormName)
        Me.Controls.Add(Me.pnlSQL)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CSV_Config"
        Me.Text = "SQL CONFIGURATION"
        Me.pnlSQL.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.grdFilepath, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpCSV.ResumeLayout(False)
        Me.grpCSV.PerformLayout()
        CType(Me.grdCSVStructure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As Timer
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Label21 As Label
    Friend WithEvents lblFormName As Label
    Friend WithEvents txtRecordId As TextBox
    Friend WithEvents cmbAuthentication As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtSQLUserName As TextBox
    Friend WithEvents txtSQLPassword As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents cmdConnectivitySQL As Button
    Friend WithEvents cmdTagPriority As Button
    Friend WithEvents txtPort As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtSQLAlias As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents pnlSQL As Panel
    Friend WithEvents Button2 As Button
    Friend WithEvents lblLastModification As Label
    Friend WithEvents cmbSQLServer As ComboBox
    Friend WithEvents cmbUnitFilterCol As ComboBox
    Friend WithEvents Label17 As Label
    Friend WithEvents cmbProductFilterCol As ComboBox
    Friend WithEvents Label19 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents txtTimeOffSet As TextBox
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents grdCSVStructure As DataGridView
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents grpCSV As GroupBox
    Friend WithEvents txtFilePath As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cmdProcessFile As Button
    Friend WithEvents Label8 As Label
    Friend WithEvents cmdFilePath As Button
    Friend WithEvents txtSperator As TextBox
    Friend WithEvents grdFilepath As DataGridView
    Friend WithEvents Label9 As Label
    Friend WithEvents cmbPollSchedule As ComboBox
    Friend WithEvents cmbDateTimeCol As ComboBox
    Friend WithEvents Label13 As Label
    Friend WithEvents cmbUnit As ComboBox
    Friend WithEvents lblUnit As Label
    Friend WithEvents txtFileFolderpath As TextBox
    Friend WithEvents cmdFolderPath As Button
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents cmdAddrecords As Button
    Friend WithEvents cmdSQLServer As Button
    Friend WithEvents txtFileName As TextBox
    Friend WithEvents cmdDeleteRecord As Button
    Friend WithEvents txtSourceFileId As TextBox
    Friend WithEvents cmbFileAction As ComboBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtFTPPassword As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents txtFTPUserName As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txtFTPUrl As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents lblFTPNote As Label
End Class
