<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class OPC_Config
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OPC_Config))
        Me.pnlOPC = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSplitDataDelay = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSplitDataLimit = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtUAPort_DAServer = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdServer = New System.Windows.Forms.Button()
        Me.txtOPCServer = New System.Windows.Forms.TextBox()
        Me.cmbOPCServer = New System.Windows.Forms.ComboBox()
        Me.pnlSave = New System.Windows.Forms.Panel()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblUAPort_DAServer = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtOPCAlias = New System.Windows.Forms.TextBox()
        Me.cmdConnectivity = New System.Windows.Forms.Button()
        Me.cmbSourceType = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblFormName = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtRecordId = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtBadQualityValue = New System.Windows.Forms.TextBox()
        Me.lblBadQualityValue = New System.Windows.Forms.Label()
        Me.txtBadQualityText = New System.Windows.Forms.TextBox()
        Me.lblBadQualityText = New System.Windows.Forms.Label()
        Me.cmbBadQuality = New System.Windows.Forms.ComboBox()
        Me.lblQuality = New System.Windows.Forms.Label()
        Me.lblSourceId = New System.Windows.Forms.Label()
        Me.pnlOPC.SuspendLayout()
        Me.pnlSave.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlOPC
        '
        Me.pnlOPC.Controls.Add(Me.Label6)
        Me.pnlOPC.Controls.Add(Me.txtSplitDataDelay)
        Me.pnlOPC.Controls.Add(Me.Label5)
        Me.pnlOPC.Controls.Add(Me.txtSplitDataLimit)
        Me.pnlOPC.Controls.Add(Me.Label4)
        Me.pnlOPC.Controls.Add(Me.txtUAPort_DAServer)
        Me.pnlOPC.Controls.Add(Me.Label2)
        Me.pnlOPC.Controls.Add(Me.cmdServer)
        Me.pnlOPC.Controls.Add(Me.txtOPCServer)
        Me.pnlOPC.Controls.Add(Me.cmbOPCServer)
        Me.pnlOPC.Location = New System.Drawing.Point(2, 138)
        Me.pnlOPC.Name = "pnlOPC"
        Me.pnlOPC.Size = New System.Drawing.Size(987, 87)
        Me.pnlOPC.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(425, 62)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 16)
        Me.Label6.TabIndex = 53
        Me.Label6.Text = "Seconds"
        '
        'txtSplitDataDelay
        '
        Me.txtSplitDataDelay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSplitDataDelay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSplitDataDelay.Location = New System.Drawing.Point(322, 59)
        Me.txtSplitDataDelay.MaxLength = 50
        Me.txtSplitDataDelay.Name = "txtSplitDataDelay"
        Me.txtSplitDataDelay.Size = New System.Drawing.Size(100, 22)
        Me.txtSplitDataDelay.TabIndex = 52
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(214, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 16)
        Me.Label5.TabIndex = 51
        Me.Label5.Text = "Split Data Delay"
        '
        'txtSplitDataLimit
        '
        Me.txtSplitDataLimit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSplitDataLimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSplitDataLimit.Location = New System.Drawing.Point(106, 59)
        Me.txtSplitDataLimit.MaxLength = 50
        Me.txtSplitDataLimit.Name = "txtSplitDataLimit"
        Me.txtSplitDataLimit.Size = New System.Drawing.Size(100, 22)
        Me.txtSplitDataLimit.TabIndex = 50
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(10, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 16)
        Me.Label4.TabIndex = 49
        Me.Label4.Text = "Split Data Limit"
        '
        'txtUAPort_DAServer
        '
        Me.txtUAPort_DAServer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtUAPort_DAServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUAPort_DAServer.Location = New System.Drawing.Point(577, 5)
        Me.txtUAPort_DAServer.MaxLength = 100
        Me.txtUAPort_DAServer.Name = "txtUAPort_DAServer"
        Me.txtUAPort_DAServer.Size = New System.Drawing.Size(222, 22)
        Me.txtUAPort_DAServer.TabIndex = 1
        Me.txtUAPort_DAServer.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(15, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 16)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "OPC Server"
        '
        'cmdServer
        '
        Me.cmdServer.BackColor = System.Drawing.Color.Transparent
        Me.cmdServer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdServer.FlatAppearance.BorderSize = 0
        Me.cmdServer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdServer.ForeColor = System.Drawing.Color.Black
        Me.cmdServer.Image = CType(resources.GetObject("cmdServer.Image"), System.Drawing.Image)
        Me.cmdServer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdServer.Location = New System.Drawing.Point(804, 2)
        Me.cmdServer.Name = "cmdServer"
        Me.cmdServer.Size = New System.Drawing.Size(40, 25)
        Me.cmdServer.TabIndex = 48
        Me.cmdServer.UseVisualStyleBackColor = False
        '
        'txtOPCServer
        '
        Me.txtOPCServer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtOPCServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOPCServer.Location = New System.Drawing.Point(106, 31)
        Me.txtOPCServer.MaxLength = 50
        Me.txtOPCServer.Name = "txtOPCServer"
        Me.txtOPCServer.Size = New System.Drawing.Size(466, 22)
        Me.txtOPCServer.TabIndex = 2
        '
        'cmbOPCServer
        '
        Me.cmbOPCServer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbOPCServer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOPCServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbOPCServer.FormattingEnabled = True
        Me.cmbOPCServer.Location = New System.Drawing.Point(106, 4)
        Me.cmbOPCServer.Name = "cmbOPCServer"
        Me.cmbOPCServer.Size = New System.Drawing.Size(466, 24)
        Me.cmbOPCServer.TabIndex = 0
        '
        'pnlSave
        '
        Me.pnlSave.Controls.Add(Me.cmdClose)
        Me.pnlSave.Controls.Add(Me.cmdUpdate)
        Me.pnlSave.Location = New System.Drawing.Point(216, 331)
        Me.pnlSave.Name = "pnlSave"
        Me.pnlSave.Size = New System.Drawing.Size(247, 60)
        Me.pnlSave.TabIndex = 4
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
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblSourceId)
        Me.Panel1.Controls.Add(Me.lblUAPort_DAServer)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtOPCAlias)
        Me.Panel1.Controls.Add(Me.cmdConnectivity)
        Me.Panel1.Controls.Add(Me.cmbSourceType)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(2, 70)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1052, 65)
        Me.Panel1.TabIndex = 0
        '
        'lblUAPort_DAServer
        '
        Me.lblUAPort_DAServer.AutoSize = True
        Me.lblUAPort_DAServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUAPort_DAServer.Location = New System.Drawing.Point(574, 42)
        Me.lblUAPort_DAServer.Name = "lblUAPort_DAServer"
        Me.lblUAPort_DAServer.Size = New System.Drawing.Size(79, 16)
        Me.lblUAPort_DAServer.TabIndex = 97
        Me.lblUAPort_DAServer.Text = "OPC Server"
        Me.lblUAPort_DAServer.Visible = False
        '
        'Button1
        '
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(385, 38)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 23)
        Me.Button1.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.Button1, "OPC Alias Name for Reference")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(26, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 16)
        Me.Label3.TabIndex = 96
        Me.Label3.Text = "OPC Alias*"
        '
        'txtOPCAlias
        '
        Me.txtOPCAlias.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtOPCAlias.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOPCAlias.Location = New System.Drawing.Point(106, 40)
        Me.txtOPCAlias.MaxLength = 25
        Me.txtOPCAlias.Name = "txtOPCAlias"
        Me.txtOPCAlias.Size = New System.Drawing.Size(273, 22)
        Me.txtOPCAlias.TabIndex = 2
        '
        'cmdConnectivity
        '
        Me.cmdConnectivity.BackColor = System.Drawing.Color.Transparent
        Me.cmdConnectivity.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdConnectivity.FlatAppearance.BorderSize = 0
        Me.cmdConnectivity.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdConnectivity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConnectivity.ForeColor = System.Drawing.Color.Black
        Me.cmdConnectivity.Image = CType(resources.GetObject("cmdConnectivity.Image"), System.Drawing.Image)
        Me.cmdConnectivity.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdConnectivity.Location = New System.Drawing.Point(255, 7)
        Me.cmdConnectivity.Name = "cmdConnectivity"
        Me.cmdConnectivity.Size = New System.Drawing.Size(201, 29)
        Me.cmdConnectivity.TabIndex = 1
        Me.cmdConnectivity.Text = "&Check Connectivity"
        Me.cmdConnectivity.UseVisualStyleBackColor = False
        '
        'cmbSourceType
        '
        Me.cmbSourceType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbSourceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSourceType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSourceType.FormattingEnabled = True
        Me.cmbSourceType.Items.AddRange(New Object() {"OPC DA", "OPC UA", "OPC AE", "OPC HDA", "PROFICY HISTORIAN"})
        Me.cmbSourceType.Location = New System.Drawing.Point(106, 10)
        Me.cmbSourceType.Name = "cmbSourceType"
        Me.cmbSourceType.Size = New System.Drawing.Size(142, 24)
        Me.cmbSourceType.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 16)
        Me.Label1.TabIndex = 56
        Me.Label1.Text = "Alarm Source"
        '
        'lblFormName
        '
        Me.lblFormName.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormName.Location = New System.Drawing.Point(7, 9)
        Me.lblFormName.Name = "lblFormName"
        Me.lblFormName.Size = New System.Drawing.Size(372, 57)
        Me.lblFormName.TabIndex = 6
        Me.lblFormName.Text = "Tag Path*"
        Me.lblFormName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(9, 70)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(1296, 1)
        Me.Label21.TabIndex = 7
        Me.Label21.Text = "Label21"
        '
        'txtRecordId
        '
        Me.txtRecordId.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtRecordId.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRecordId.Location = New System.Drawing.Point(22, 322)
        Me.txtRecordId.Name = "txtRecordId"
        Me.txtRecordId.Size = New System.Drawing.Size(87, 22)
        Me.txtRecordId.TabIndex = 51
        Me.txtRecordId.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRecordId.Visible = False
        '
        'Timer1
        '
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtPassword)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.txtUserName)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.txtBadQualityValue)
        Me.Panel2.Controls.Add(Me.lblBadQualityValue)
        Me.Panel2.Controls.Add(Me.txtBadQualityText)
        Me.Panel2.Controls.Add(Me.lblBadQualityText)
        Me.Panel2.Controls.Add(Me.cmbBadQuality)
        Me.Panel2.Controls.Add(Me.lblQuality)
        Me.Panel2.Location = New System.Drawing.Point(2, 227)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1001, 80)
        Me.Panel2.TabIndex = 98
        '
        'txtPassword
        '
        Me.txtPassword.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.Location = New System.Drawing.Point(685, 40)
        Me.txtPassword.MaxLength = 50
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(114, 22)
        Me.txtPassword.TabIndex = 64
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(615, 43)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 16)
        Me.Label7.TabIndex = 63
        Me.Label7.Text = "Password"
        '
        'txtUserName
        '
        Me.txtUserName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserName.Location = New System.Drawing.Point(429, 39)
        Me.txtUserName.MaxLength = 50
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(114, 22)
        Me.txtUserName.TabIndex = 62
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(346, 43)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 16)
        Me.Label8.TabIndex = 61
        Me.Label8.Text = "User Name"
        '
        'txtBadQualityValue
        '
        Me.txtBadQualityValue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtBadQualityValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBadQualityValue.Location = New System.Drawing.Point(685, 12)
        Me.txtBadQualityValue.MaxLength = 50
        Me.txtBadQualityValue.Name = "txtBadQualityValue"
        Me.txtBadQualityValue.Size = New System.Drawing.Size(114, 22)
        Me.txtBadQualityValue.TabIndex = 60
        '
        'lblBadQualityValue
        '
        Me.lblBadQualityValue.AutoSize = True
        Me.lblBadQualityValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBadQualityValue.Location = New System.Drawing.Point(568, 15)
        Me.lblBadQualityValue.Name = "lblBadQualityValue"
        Me.lblBadQualityValue.Size = New System.Drawing.Size(115, 16)
        Me.lblBadQualityValue.TabIndex = 59
        Me.lblBadQualityValue.Text = "Bad Quality Value"
        '
        'txtBadQualityText
        '
        Me.txtBadQualityText.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtBadQualityText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBadQualityText.Location = New System.Drawing.Point(429, 11)
        Me.txtBadQualityText.MaxLength = 50
        Me.txtBadQualityText.Name = "txtBadQualityText"
        Me.txtBadQualityText.Size = New System.Drawing.Size(114, 22)
        Me.txtBadQualityText.TabIndex = 58
        '
        'lblBadQualityText
        '
        Me.lblBadQualityText.AutoSize = True
        Me.lblBadQualityText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBadQualityText.Location = New System.Drawing.Point(317, 14)
        Me.lblBadQualityText.Name = "lblBadQualityText"
        Me.lblBadQualityText.Size = New System.Drawing.Size(106, 16)
        Me.lblBadQualityText.TabIndex = 57
        Me.lblBadQualityText.Text = "Bad Quality Text"
        '
        'cmbBadQuality
        '
        Me.cmbBadQuality.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbBadQuality.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBadQuality.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBadQuality.FormattingEnabled = True
        Me.cmbBadQuality.Items.AddRange(New Object() {"N/A", "SUPRESS", "REPLACE"})
        Me.cmbBadQuality.Location = New System.Drawing.Point(106, 10)
        Me.cmbBadQuality.Name = "cmbBadQuality"
        Me.cmbBadQuality.Size = New System.Drawing.Size(142, 24)
        Me.cmbBadQuality.TabIndex = 0
        '
        'lblQuality
        '
        Me.lblQuality.AutoSize = True
        Me.lblQuality.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuality.Location = New System.Drawing.Point(10, 13)
        Me.lblQuality.Name = "lblQuality"
        Me.lblQuality.Size = New System.Drawing.Size(77, 16)
        Me.lblQuality.TabIndex = 56
        Me.lblQuality.Text = "Bad Quality"
        '
        'lblSourceId
        '
        Me.lblSourceId.AutoSize = True
        Me.lblSourceId.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSourceId.Location = New System.Drawing.Point(799, 9)
        Me.lblSourceId.Name = "lblSourceId"
        Me.lblSourceId.Size = New System.Drawing.Size(0, 16)
        Me.lblSourceId.TabIndex = 139
        '
        'OPC_Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(999, 319)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.txtRecordId)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.lblFormName)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlSave)
        Me.Controls.Add(Me.pnlOPC)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OPC_Config"
        Me.Text = "OPC CONFIGURATION"
        Me.pnlOPC.ResumeLayout(False)
        Me.pnlOPC.PerformLayout()
        Me.pnlSave.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlOPC As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents cmdServer As Button
    Friend WithEvents txtOPCServer As TextBox
    Friend WithEvents cmbOPCServer As ComboBox
    Friend WithEvents txtUAPort_DAServer As TextBox
    Friend WithEvents pnlSave As Panel
    Friend WithEvents cmdClose As Button
    Friend WithEvents cmdUpdate As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents cmdConnectivity As Button
    Friend WithEvents cmbSourceType As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lblFormName As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents txtRecordId As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents txtOPCAlias As TextBox
    Friend WithEvents Timer1 As Timer
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents lblUAPort_DAServer As Label
    Friend WithEvents txtSplitDataLimit As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtSplitDataDelay As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents txtBadQualityValue As TextBox
    Friend WithEvents lblBadQualityValue As Label
    Friend WithEvents txtBadQualityText As TextBox
    Friend WithEvents lblBadQualityText As Label
    Friend WithEvents cmbBadQuality As ComboBox
    Friend WithEvents lblQuality As Label
    Friend WithEvents txtPassword As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtUserName As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents lblSourceId As Label
End Class
