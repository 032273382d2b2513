Partial Class SQL_Config
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SQL_Config))
        Me.pnlSave = New System.Windows.Forms.Panel()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.cmdSQLServer = New System.Windows.Forms.Button()
        Me.cmbSQLDatabase = New System.Windows.Forms.Button()
        Me.cmdSQLTable = New System.Windows.Forms.Button()
        Me.cmdSQLTable1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.cmdStartTimeWhereClause = New System.Windows.Forms.Button()
        Me.cmdEndTimeWhereClause = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lblFormName = New System.Windows.Forms.Label()
        Me.txtRecordId = New System.Windows.Forms.TextBox()
        Me.cmbAuthentication = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSQLUserName = New System.Windows.Forms.TextBox()
        Me.txtSQLPassword = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmdConnectivitySQL = New System.Windows.Forms.Button()
        Me.cmdTagPriority = New System.Windows.Forms.Button()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSQLAlias = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlSQL = New System.Windows.Forms.Panel()
        Me.pnlCustom = New System.Windows.Forms.Panel()
        Me.txtCustomQuery = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmbProductFilterCol = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmbUnitFilterCol = New System.Windows.Forms.ComboBox()
        Me.pnlTableType = New System.Windows.Forms.Panel()
        Me.cmbPollSimilarDB = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbTableType = New System.Windows.Forms.ComboBox()
        Me.txtTimeOffSet = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblSourceId = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtDatabase_Suffix = New System.Windows.Forms.TextBox()
        Me.pnlTagTable = New System.Windows.Forms.Panel()
        Me.cmbTagTable = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbTagIdCol = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbTagPathCol = New System.Windows.Forms.ComboBox()
        Me.pnlDataTabel = New System.Windows.Forms.Panel()
        Me.lblDDataTable = New System.Windows.Forms.Label()
        Me.cmbDDataTable = New System.Windows.Forms.ComboBox()
        Me.cmbTagIdValueCol = New System.Windows.Forms.ComboBox()
        Me.cmbSDataTable = New System.Windows.Forms.ComboBox()
        Me.lblSDataTable = New System.Windows.Forms.Label()
        Me.lblTagIdValueCol = New System.Windows.Forms.Label()
        Me.cmbDataTable = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmbTagValueCol = New System.Windows.Forms.ComboBox()
        Me.cmbDateTimeCol = New System.Windows.Forms.ComboBox()
        Me.lblTagValueCol = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbDatabase = New System.Windows.Forms.ComboBox()
        Me.cmbSQLServer = New System.Windows.Forms.ComboBox()
        Me.lblLastModification = New System.Windows.Forms.Label()
        Me.cmbLogInterval = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtSourceFilter = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.pnlSave.SuspendLayout()
        Me.pnlSQL.SuspendLayout()
        Me.pnlCustom.SuspendLayout()
        Me.pnlTableType.SuspendLayout()
        Me.pnlTagTable.SuspendLayout()
        Me.pnlDataTabel.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlSave
        '
        Me.pnlSave.Controls.Add(Me.cmdClose)
        Me.pnlSave.Controls.Add(Me.cmdUpdate)
        Me.pnlSave.Location = New System.Drawing.Point(216, 683)
        Me.pnlSave.Name = "pnlSave"
        Me.pnlSave.Size = New System.Drawing.Size(247, 60)
        Me.pnlSave.TabIndex = 90
        Me.pnlSave.Visible = False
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
        Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClose.Location = New System.Drawing.Point(136, 8)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(104, 49)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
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
        Me.cmdUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdUpdate.Location = New System.Drawing.Point(6, 8)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(124, 49)
        Me.cmdUpdate.TabIndex = 0
        Me.cmdUpdate.Text = "&Update"
        Me.cmdUpdate.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(430, 42)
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
        Me.Button2.Location = New System.Drawing.Point(526, 132)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(25, 23)
        Me.Button2.TabIndex = 95
        Me.ToolTip1.SetToolTip(Me.Button2, "Recommended Port" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1. 1433" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2. 4433")
        Me.Button2.UseVisualStyleBackColor = True
        '
        'cmdSQLServer
        '
        Me.cmdSQLServer.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdSQLServer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSQLServer.FlatAppearance.BorderSize = 0
        Me.cmdSQLServer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSQLServer.Image = CType(resources.GetObject("cmdSQLServer.Image"), System.Drawing.Image)
        Me.cmdSQLServer.Location = New System.Drawing.Point(425, 67)
        Me.cmdSQLServer.Name = "cmdSQLServer"
        Me.cmdSQLServer.Size = New System.Drawing.Size(34, 36)
        Me.cmdSQLServer.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cmdSQLServer, "CLICK HERE TO FETCH SQL SERVER INSTANCE")
        Me.cmdSQLServer.UseVisualStyleBackColor = True
        '
        'cmbSQLDatabase
        '
        Me.cmbSQLDatabase.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmbSQLDatabase.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbSQLDatabase.FlatAppearance.BorderSize = 0
        Me.cmbSQLDatabase.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbSQLDatabase.Image = CType(resources.GetObject("cmbSQLDatabase.Image"), System.Drawing.Image)
        Me.cmbSQLDatabase.Location = New System.Drawing.Point(425, 158)
        Me.cmbSQLDatabase.Name = "cmbSQLDatabase"
        Me.cmbSQLDatabase.Size = New System.Drawing.Size(34, 31)
        Me.cmbSQLDatabase.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.cmbSQLDatabase, "CLICK HERE TO DATABASE")
        Me.cmbSQLDatabase.UseVisualStyleBackColor = True
        '
        'cmdSQLTable
        '
        Me.cmdSQLTable.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdSQLTable.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSQLTable.FlatAppearance.BorderSize = 0
        Me.cmdSQLTable.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSQLTable.Image = CType(resources.GetObject("cmdSQLTable.Image"), System.Drawing.Image)
        Me.cmdSQLTable.Location = New System.Drawing.Point(370, 11)
        Me.cmdSQLTable.Name = "cmdSQLTable"
        Me.cmdSQLTable.Size = New System.Drawing.Size(26, 24)
        Me.cmdSQLTable.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cmdSQLTable, "CLICK HERE TO FETCH TABLE")
        Me.cmdSQLTable.UseVisualStyleBackColor = True
        '
        'cmdSQLTable1
        '
        Me.cmdSQLTable1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdSQLTable1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSQLTable1.FlatAppearance.BorderSize = 0
        Me.cmdSQLTable1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSQLTable1.Image = CType(resources.GetObject("cmdSQLTable1.Image"), System.Drawing.Image)
        Me.cmdSQLTable1.Location = New System.Drawing.Point(369, 6)
        Me.cmdSQLTable1.Name = "cmdSQLTable1"
        Me.cmdSQLTable1.Size = New System.Drawing.Size(26, 24)
        Me.cmdSQLTable1.TabIndex = 122
        Me.ToolTip1.SetToolTip(Me.cmdSQLTable1, "CLICK HERE TO FETCH TABLE")
        Me.cmdSQLTable1.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button3.FlatAppearance.BorderSize = 0
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(890, 157)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(25, 23)
        Me.Button3.TabIndex = 137
        Me.ToolTip1.SetToolTip(Me.Button3, "DB SUFFIX WILL BE USED DEFINE DATABASE NAME IN CASE DB NAME CHANGES ON RESTART OF" &
        " SCADA APPLICAITON")
        Me.Button3.UseVisualStyleBackColor = True
        '
        'cmdStartTimeWhereClause
        '
        Me.cmdStartTimeWhereClause.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdStartTimeWhereClause.FlatAppearance.BorderSize = 0
        Me.cmdStartTimeWhereClause.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStartTimeWhereClause.Image = CType(resources.GetObject("cmdStartTimeWhereClause.Image"), System.Drawing.Image)
        Me.cmdStartTimeWhereClause.Location = New System.Drawing.Point(371, 43)
        Me.cmdStartTimeWhereClause.Name = "cmdStartTimeWhereClause"
        Me.cmdStartTimeWhereClause.Size = New System.Drawing.Size(25, 23)
        Me.cmdStartTimeWhereClause.TabIndex = 134
        Me.cmdStartTimeWhereClause.Tag = "StartTime"
        Me.ToolTip1.SetToolTip(Me.cmdStartTimeWhereClause, "Where Clause For Start Time")
        Me.cmdStartTimeWhereClause.UseVisualStyleBackColor = True
        '
        'cmdEndTimeWhereClause
        '
        Me.cmdEndTimeWhereClause.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdEndTimeWhereClause.FlatAppearance.BorderSize = 0
        Me.cmdEndTimeWhereClause.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEndTimeWhereClause.Image = CType(resources.GetObject("cmdEndTimeWhereClause.Image"), System.Drawing.Image)
        Me.cmdEndTimeWhereClause.Location = New System.Drawing.Point(371, 75)
        Me.cmdEndTimeWhereClause.Name = "cmdEndTimeWhereClause"
        Me.cmdEndTimeWhereClause.Size = New System.Drawing.Size(25, 23)
        Me.cmdEndTimeWhereClause.TabIndex = 135
        Me.cmdEndTimeWhereClause.Tag = "EndTime"
        Me.ToolTip1.SetToolTip(Me.cmdEndTimeWhereClause, "Where Clause For End Time")
        Me.cmdEndTimeWhereClause.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(1, 66)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(1009, 1)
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
        Me.txtRecordId.Location = New System.Drawing.Point(478, 700)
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
        Me.cmbAuthentication.Location = New System.Drawing.Point(152, 10)
        Me.cmbAuthentication.Name = "cmbAuthentication"
        Me.cmbAuthentication.Size = New System.Drawing.Size(142, 24)
        Me.cmbAuthentication.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(46, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Authentication*"
        '
        'txtSQLUserName
        '
        Me.txtSQLUserName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSQLUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLUserName.Location = New System.Drawing.Point(152, 103)
        Me.txtSQLUserName.MaxLength = 128
        Me.txtSQLUserName.Name = "txtSQLUserName"
        Me.txtSQLUserName.Size = New System.Drawing.Size(217, 22)
        Me.txtSQLUserName.TabIndex = 4
        '
        'txtSQLPassword
        '
        Me.txtSQLPassword.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSQLPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLPassword.Location = New System.Drawing.Point(152, 133)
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
        Me.Label4.Location = New System.Drawing.Point(59, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 16)
        Me.Label4.TabIndex = 51
        Me.Label4.Text = "SQL Server*"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(71, 164)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(73, 16)
        Me.Label5.TabIndex = 52
        Me.Label5.Text = "Database*"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(62, 106)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 16)
        Me.Label6.TabIndex = 53
        Me.Label6.Text = "User Name*"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(70, 136)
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
        Me.cmdConnectivitySQL.Location = New System.Drawing.Point(308, 7)
        Me.cmdConnectivitySQL.Name = "cmdConnectivitySQL"
        Me.cmdConnectivitySQL.Size = New System.Drawing.Size(201, 29)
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
        Me.txtPort.Location = New System.Drawing.Point(416, 133)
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
        Me.Label1.Location = New System.Drawing.Point(374, 136)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 16)
        Me.Label1.TabIndex = 91
        Me.Label1.Text = "Port*"
        '
        'txtSQLAlias
        '
        Me.txtSQLAlias.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSQLAlias.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLAlias.Location = New System.Drawing.Point(152, 43)
        Me.txtSQLAlias.MaxLength = 50
        Me.txtSQLAlias.Name = "txtSQLAlias"
        Me.txtSQLAlias.Size = New System.Drawing.Size(273, 22)
        Me.txtSQLAlias.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(68, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 93
        Me.Label2.Text = "SQL Alias*"
        '
        'pnlSQL
        '
        Me.pnlSQL.Controls.Add(Me.pnlCustom)
        Me.pnlSQL.Controls.Add(Me.pnlTableType)
        Me.pnlSQL.Controls.Add(Me.lblSourceId)
        Me.pnlSQL.Controls.Add(Me.Button3)
        Me.pnlSQL.Controls.Add(Me.Label20)
        Me.pnlSQL.Controls.Add(Me.txtDatabase_Suffix)
        Me.pnlSQL.Controls.Add(Me.pnlTagTable)
        Me.pnlSQL.Controls.Add(Me.pnlDataTabel)
        Me.pnlSQL.Controls.Add(Me.cmbSQLDatabase)
        Me.pnlSQL.Controls.Add(Me.cmbDatabase)
        Me.pnlSQL.Controls.Add(Me.cmdSQLServer)
        Me.pnlSQL.Controls.Add(Me.cmbSQLServer)
        Me.pnlSQL.Controls.Add(Me.lblLastModification)
        Me.pnlSQL.Controls.Add(Me.Button2)
        Me.pnlSQL.Controls.Add(Me.Button1)
        Me.pnlSQL.Controls.Add(Me.Label2)
        Me.pnlSQL.Controls.Add(Me.txtSQLAlias)
        Me.pnlSQL.Controls.Add(Me.Label1)
        Me.pnlSQL.Controls.Add(Me.txtPort)
        Me.pnlSQL.Controls.Add(Me.cmdTagPriority)
        Me.pnlSQL.Controls.Add(Me.cmdConnectivitySQL)
        Me.pnlSQL.Controls.Add(Me.Label7)
        Me.pnlSQL.Controls.Add(Me.Label6)
        Me.pnlSQL.Controls.Add(Me.Label5)
        Me.pnlSQL.Controls.Add(Me.Label4)
        Me.pnlSQL.Controls.Add(Me.txtSQLPassword)
        Me.pnlSQL.Controls.Add(Me.txtSQLUserName)
        Me.pnlSQL.Controls.Add(Me.Label3)
        Me.pnlSQL.Controls.Add(Me.cmbAuthentication)
        Me.pnlSQL.Location = New System.Drawing.Point(4, 67)
        Me.pnlSQL.Name = "pnlSQL"
        Me.pnlSQL.Size = New System.Drawing.Size(1022, 655)
        Me.pnlSQL.TabIndex = 0
        '
        'pnlCustom
        '
        Me.pnlCustom.Controls.Add(Me.txtSourceFilter)
        Me.pnlCustom.Controls.Add(Me.Label23)
        Me.pnlCustom.Controls.Add(Me.cmbLogInterval)
        Me.pnlCustom.Controls.Add(Me.Label22)
        Me.pnlCustom.Controls.Add(Me.txtCustomQuery)
        Me.pnlCustom.Controls.Add(Me.Label15)
        Me.pnlCustom.Controls.Add(Me.Label16)
        Me.pnlCustom.Controls.Add(Me.cmbProductFilterCol)
        Me.pnlCustom.Controls.Add(Me.Label17)
        Me.pnlCustom.Controls.Add(Me.cmbUnitFilterCol)
        Me.pnlCustom.Location = New System.Drawing.Point(3, 381)
        Me.pnlCustom.Name = "pnlCustom"
        Me.pnlCustom.Size = New System.Drawing.Size(1018, 256)
        Me.pnlCustom.TabIndex = 140
        '
        'txtCustomQuery
        '
        Me.txtCustomQuery.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtCustomQuery.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCustomQuery.Location = New System.Drawing.Point(147, 42)
        Me.txtCustomQuery.MaxLength = 500000
        Me.txtCustomQuery.Multiline = True
        Me.txtCustomQuery.Name = "txtCustomQuery"
        Me.txtCustomQuery.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCustomQuery.Size = New System.Drawing.Size(860, 114)
        Me.txtCustomQuery.TabIndex = 16
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(36, 42)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(92, 16)
        Me.Label15.TabIndex = 124
        Me.Label15.Text = "Custom Query"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(373, 15)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(109, 16)
        Me.Label16.TabIndex = 127
        Me.Label16.Text = "Product Filter Col"
        '
        'cmbProductFilterCol
        '
        Me.cmbProductFilterCol.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbProductFilterCol.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbProductFilterCol.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbProductFilterCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbProductFilterCol.FormattingEnabled = True
        Me.cmbProductFilterCol.Location = New System.Drawing.Point(503, 11)
        Me.cmbProductFilterCol.Name = "cmbProductFilterCol"
        Me.cmbProductFilterCol.Size = New System.Drawing.Size(217, 24)
        Me.cmbProductFilterCol.TabIndex = 14
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(35, 11)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(91, 16)
        Me.Label17.TabIndex = 129
        Me.Label17.Text = "Unit / Sub Unit"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbUnitFilterCol
        '
        Me.cmbUnitFilterCol.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbUnitFilterCol.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbUnitFilterCol.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbUnitFilterCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbUnitFilterCol.FormattingEnabled = True
        Me.cmbUnitFilterCol.Location = New System.Drawing.Point(147, 8)
        Me.cmbUnitFilterCol.Name = "cmbUnitFilterCol"
        Me.cmbUnitFilterCol.Size = New System.Drawing.Size(217, 24)
        Me.cmbUnitFilterCol.TabIndex = 13
        '
        'pnlTableType
        '
        Me.pnlTableType.Controls.Add(Me.cmbPollSimilarDB)
        Me.pnlTableType.Controls.Add(Me.Label9)
        Me.pnlTableType.Controls.Add(Me.cmbTableType)
        Me.pnlTableType.Controls.Add(Me.txtTimeOffSet)
        Me.pnlTableType.Controls.Add(Me.Label18)
        Me.pnlTableType.Controls.Add(Me.Label12)
        Me.pnlTableType.Controls.Add(Me.Label19)
        Me.pnlTableType.Location = New System.Drawing.Point(3, 189)
        Me.pnlTableType.Name = "pnlTableType"
        Me.pnlTableType.Size = New System.Drawing.Size(1018, 37)
        Me.pnlTableType.TabIndex = 139
        '
        'cmbPollSimilarDB
        '
        Me.cmbPollSimilarDB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbPollSimilarDB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPollSimilarDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPollSimilarDB.FormattingEnabled = True
        Me.cmbPollSimilarDB.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbPollSimilarDB.Location = New System.Drawing.Point(805, 8)
        Me.cmbPollSimilarDB.Name = "cmbPollSimilarDB"
        Me.cmbPollSimilarDB.Size = New System.Drawing.Size(104, 24)
        Me.cmbPollSimilarDB.TabIndex = 12
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(54, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(84, 16)
        Me.Label9.TabIndex = 117
        Me.Label9.Text = "Table Type*"
        '
        'cmbTableType
        '
        Me.cmbTableType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbTableType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTableType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTableType.FormattingEnabled = True
        Me.cmbTableType.Location = New System.Drawing.Point(149, 8)
        Me.cmbTableType.Name = "cmbTableType"
        Me.cmbTableType.Size = New System.Drawing.Size(273, 24)
        Me.cmbTableType.TabIndex = 10
        '
        'txtTimeOffSet
        '
        Me.txtTimeOffSet.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtTimeOffSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTimeOffSet.Location = New System.Drawing.Point(512, 9)
        Me.txtTimeOffSet.MaxLength = 5
        Me.txtTimeOffSet.Name = "txtTimeOffSet"
        Me.txtTimeOffSet.Size = New System.Drawing.Size(100, 22)
        Me.txtTimeOffSet.TabIndex = 11
        Me.txtTimeOffSet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(428, 12)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(83, 16)
        Me.Label18.TabIndex = 131
        Me.Label18.Text = "Time OffSet*"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(690, 12)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 16)
        Me.Label12.TabIndex = 134
        Me.Label12.Text = "Query Similar DB"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(618, 12)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(62, 16)
        Me.Label19.TabIndex = 132
        Me.Label19.Text = "(Minutes)"
        '
        'lblSourceId
        '
        Me.lblSourceId.AutoSize = True
        Me.lblSourceId.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSourceId.Location = New System.Drawing.Point(652, 45)
        Me.lblSourceId.Name = "lblSourceId"
        Me.lblSourceId.Size = New System.Drawing.Size(0, 16)
        Me.lblSourceId.TabIndex = 138
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(546, 163)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(61, 16)
        Me.Label20.TabIndex = 136
        Me.Label20.Text = "DB Suffix"
        '
        'txtDatabase_Suffix
        '
        Me.txtDatabase_Suffix.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtDatabase_Suffix.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatabase_Suffix.Location = New System.Drawing.Point(612, 159)
        Me.txtDatabase_Suffix.MaxLength = 50
        Me.txtDatabase_Suffix.Name = "txtDatabase_Suffix"
        Me.txtDatabase_Suffix.Size = New System.Drawing.Size(273, 22)
        Me.txtDatabase_Suffix.TabIndex = 9
        '
        'pnlTagTable
        '
        Me.pnlTagTable.Controls.Add(Me.cmdSQLTable1)
        Me.pnlTagTable.Controls.Add(Me.cmbTagTable)
        Me.pnlTagTable.Controls.Add(Me.Label8)
        Me.pnlTagTable.Controls.Add(Me.cmbTagIdCol)
        Me.pnlTagTable.Controls.Add(Me.Label10)
        Me.pnlTagTable.Controls.Add(Me.Label11)
        Me.pnlTagTable.Controls.Add(Me.cmbTagPathCol)
        Me.pnlTagTable.Location = New System.Drawing.Point(3, 338)
        Me.pnlTagTable.Name = "pnlTagTable"
        Me.pnlTagTable.Size = New System.Drawing.Size(1018, 37)
        Me.pnlTagTable.TabIndex = 11
        '
        'cmbTagTable
        '
        Me.cmbTagTable.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbTagTable.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbTagTable.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbTagTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTagTable.FormattingEnabled = True
        Me.cmbTagTable.Location = New System.Drawing.Point(147, 8)
        Me.cmbTagTable.Name = "cmbTagTable"
        Me.cmbTagTable.Size = New System.Drawing.Size(217, 24)
        Me.cmbTagTable.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(74, 11)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 16)
        Me.Label8.TabIndex = 115
        Me.Label8.Text = "Tag Table"
        '
        'cmbTagIdCol
        '
        Me.cmbTagIdCol.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbTagIdCol.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbTagIdCol.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbTagIdCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTagIdCol.FormattingEnabled = True
        Me.cmbTagIdCol.Location = New System.Drawing.Point(805, 8)
        Me.cmbTagIdCol.Name = "cmbTagIdCol"
        Me.cmbTagIdCol.Size = New System.Drawing.Size(208, 24)
        Me.cmbTagIdCol.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(722, 11)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(67, 16)
        Me.Label10.TabIndex = 119
        Me.Label10.Text = "TagId Col"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(409, 11)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(83, 16)
        Me.Label11.TabIndex = 121
        Me.Label11.Text = "TagPath Col"
        '
        'cmbTagPathCol
        '
        Me.cmbTagPathCol.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbTagPathCol.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbTagPathCol.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbTagPathCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTagPathCol.FormattingEnabled = True
        Me.cmbTagPathCol.Location = New System.Drawing.Point(503, 8)
        Me.cmbTagPathCol.Name = "cmbTagPathCol"
        Me.cmbTagPathCol.Size = New System.Drawing.Size(217, 24)
        Me.cmbTagPathCol.TabIndex = 1
        '
        'pnlDataTabel
        '
        Me.pnlDataTabel.Controls.Add(Me.cmdEndTimeWhereClause)
        Me.pnlDataTabel.Controls.Add(Me.cmdStartTimeWhereClause)
        Me.pnlDataTabel.Controls.Add(Me.lblDDataTable)
        Me.pnlDataTabel.Controls.Add(Me.cmbDDataTable)
        Me.pnlDataTabel.Controls.Add(Me.cmbTagIdValueCol)
        Me.pnlDataTabel.Controls.Add(Me.cmbSDataTable)
        Me.pnlDataTabel.Controls.Add(Me.lblSDataTable)
        Me.pnlDataTabel.Controls.Add(Me.lblTagIdValueCol)
        Me.pnlDataTabel.Controls.Add(Me.cmbDataTable)
        Me.pnlDataTabel.Controls.Add(Me.Label14)
        Me.pnlDataTabel.Controls.Add(Me.cmdSQLTable)
        Me.pnlDataTabel.Controls.Add(Me.cmbTagValueCol)
        Me.pnlDataTabel.Controls.Add(Me.cmbDateTimeCol)
        Me.pnlDataTabel.Controls.Add(Me.lblTagValueCol)
        Me.pnlDataTabel.Controls.Add(Me.Label13)
        Me.pnlDataTabel.Location = New System.Drawing.Point(3, 230)
        Me.pnlDataTabel.Name = "pnlDataTabel"
        Me.pnlDataTabel.Size = New System.Drawing.Size(951, 104)
        Me.pnlDataTabel.TabIndex = 11
        '
        'lblDDataTable
        '
        Me.lblDDataTable.AutoSize = True
        Me.lblDDataTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDDataTable.Location = New System.Drawing.Point(28, 78)
        Me.lblDDataTable.Name = "lblDDataTable"
        Me.lblDDataTable.Size = New System.Drawing.Size(117, 16)
        Me.lblDDataTable.TabIndex = 133
        Me.lblDDataTable.Text = "Digital Data Table"
        '
        'cmbDDataTable
        '
        Me.cmbDDataTable.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbDDataTable.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbDDataTable.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbDDataTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDDataTable.FormattingEnabled = True
        Me.cmbDDataTable.Location = New System.Drawing.Point(147, 75)
        Me.cmbDDataTable.Name = "cmbDDataTable"
        Me.cmbDDataTable.Size = New System.Drawing.Size(217, 24)
        Me.cmbDDataTable.TabIndex = 5
        '
        'cmbTagIdValueCol
        '
        Me.cmbTagIdValueCol.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbTagIdValueCol.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbTagIdValueCol.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbTagIdValueCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTagIdValueCol.FormattingEnabled = True
        Me.cmbTagIdValueCol.Location = New System.Drawing.Point(503, 75)
        Me.cmbTagIdValueCol.Name = "cmbTagIdValueCol"
        Me.cmbTagIdValueCol.Size = New System.Drawing.Size(217, 24)
        Me.cmbTagIdValueCol.TabIndex = 6
        '
        'cmbSDataTable
        '
        Me.cmbSDataTable.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbSDataTable.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbSDataTable.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbSDataTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSDataTable.FormattingEnabled = True
        Me.cmbSDataTable.Location = New System.Drawing.Point(147, 43)
        Me.cmbSDataTable.Name = "cmbSDataTable"
        Me.cmbSDataTable.Size = New System.Drawing.Size(217, 24)
        Me.cmbSDataTable.TabIndex = 3
        '
        'lblSDataTable
        '
        Me.lblSDataTable.AutoSize = True
        Me.lblSDataTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSDataTable.Location = New System.Drawing.Point(32, 46)
        Me.lblSDataTable.Name = "lblSDataTable"
        Me.lblSDataTable.Size = New System.Drawing.Size(113, 16)
        Me.lblSDataTable.TabIndex = 131
        Me.lblSDataTable.Text = "String Data Table"
        '
        'lblTagIdValueCol
        '
        Me.lblTagIdValueCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTagIdValueCol.Location = New System.Drawing.Point(400, 78)
        Me.lblTagIdValueCol.Name = "lblTagIdValueCol"
        Me.lblTagIdValueCol.Size = New System.Drawing.Size(91, 16)
        Me.lblTagIdValueCol.TabIndex = 129
        Me.lblTagIdValueCol.Text = "Data TagId Col"
        Me.lblTagIdValueCol.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbDataTable
        '
        Me.cmbDataTable.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbDataTable.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbDataTable.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbDataTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDataTable.FormattingEnabled = True
        Me.cmbDataTable.Location = New System.Drawing.Point(148, 11)
        Me.cmbDataTable.Name = "cmbDataTable"
        Me.cmbDataTable.Size = New System.Drawing.Size(217, 24)
        Me.cmbDataTable.TabIndex = 0
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(6, 15)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(142, 16)
        Me.Label14.TabIndex = 127
        Me.Label14.Text = "Numerica Data Table*"
        '
        'cmbTagValueCol
        '
        Me.cmbTagValueCol.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbTagValueCol.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbTagValueCol.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbTagValueCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTagValueCol.FormattingEnabled = True
        Me.cmbTagValueCol.Location = New System.Drawing.Point(503, 43)
        Me.cmbTagValueCol.Name = "cmbTagValueCol"
        Me.cmbTagValueCol.Size = New System.Drawing.Size(217, 24)
        Me.cmbTagValueCol.TabIndex = 4
        '
        'cmbDateTimeCol
        '
        Me.cmbDateTimeCol.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbDateTimeCol.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbDateTimeCol.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbDateTimeCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDateTimeCol.FormattingEnabled = True
        Me.cmbDateTimeCol.Location = New System.Drawing.Point(503, 11)
        Me.cmbDateTimeCol.Name = "cmbDateTimeCol"
        Me.cmbDateTimeCol.Size = New System.Drawing.Size(217, 24)
        Me.cmbDateTimeCol.TabIndex = 2
        '
        'lblTagValueCol
        '
        Me.lblTagValueCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTagValueCol.Location = New System.Drawing.Point(410, 46)
        Me.lblTagValueCol.Name = "lblTagValueCol"
        Me.lblTagValueCol.Size = New System.Drawing.Size(82, 16)
        Me.lblTagValueCol.TabIndex = 123
        Me.lblTagValueCol.Text = "TagValue Col"
        Me.lblTagValueCol.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(403, 15)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(96, 16)
        Me.Label13.TabIndex = 125
        Me.Label13.Text = "DateTime Col*"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbDatabase
        '
        Me.cmbDatabase.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDatabase.FormattingEnabled = True
        Me.cmbDatabase.Location = New System.Drawing.Point(152, 161)
        Me.cmbDatabase.Name = "cmbDatabase"
        Me.cmbDatabase.Size = New System.Drawing.Size(273, 24)
        Me.cmbDatabase.TabIndex = 7
        '
        'cmbSQLServer
        '
        Me.cmbSQLServer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbSQLServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSQLServer.FormattingEnabled = True
        Me.cmbSQLServer.Location = New System.Drawing.Point(152, 74)
        Me.cmbSQLServer.Name = "cmbSQLServer"
        Me.cmbSQLServer.Size = New System.Drawing.Size(273, 24)
        Me.cmbSQLServer.TabIndex = 2
        '
        'lblLastModification
        '
        Me.lblLastModification.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastModification.Location = New System.Drawing.Point(652, 14)
        Me.lblLastModification.Name = "lblLastModification"
        Me.lblLastModification.Size = New System.Drawing.Size(321, 16)
        Me.lblLastModification.TabIndex = 109
        '
        'cmbLogInterval
        '
        Me.cmbLogInterval.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbLogInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLogInterval.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLogInterval.FormattingEnabled = True
        Me.cmbLogInterval.Items.AddRange(New Object() {"Minute", "Second"})
        Me.cmbLogInterval.Location = New System.Drawing.Point(805, 11)
        Me.cmbLogInterval.Name = "cmbLogInterval"
        Me.cmbLogInterval.Size = New System.Drawing.Size(104, 24)
        Me.cmbLogInterval.TabIndex = 15
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(722, 15)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(77, 16)
        Me.Label22.TabIndex = 136
        Me.Label22.Text = "Log Interval"
        '
        'txtSourceFilter
        '
        Me.txtSourceFilter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSourceFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSourceFilter.Location = New System.Drawing.Point(147, 162)
        Me.txtSourceFilter.MaxLength = 500000
        Me.txtSourceFilter.Multiline = True
        Me.txtSourceFilter.Name = "txtSourceFilter"
        Me.txtSourceFilter.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSourceFilter.Size = New System.Drawing.Size(860, 89)
        Me.txtSourceFilter.TabIndex = 137
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(35, 162)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(83, 16)
        Me.Label23.TabIndex = 138
        Me.Label23.Text = "Source Filter"
        '
        'SQL_Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1023, 706)
        Me.Controls.Add(Me.txtRecordId)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.lblFormName)
        Me.Controls.Add(Me.pnlSave)
        Me.Controls.Add(Me.pnlSQL)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SQL_Config"
        Me.Text = "SQL CONFIGURATION"
        Me.pnlSave.ResumeLayout(False)
        Me.pnlSQL.ResumeLayout(False)
        Me.pnlSQL.PerformLayout()
        Me.pnlCustom.ResumeLayout(False)
        Me.pnlCustom.PerformLayout()
        Me.pnlTableType.ResumeLayout(False)
        Me.pnlTableType.PerformLayout()
        Me.pnlTagTable.ResumeLayout(False)
        Me.pnlTagTable.PerformLayout()
        Me.pnlDataTabel.ResumeLayout(False)
        Me.pnlDataTabel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
