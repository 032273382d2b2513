<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ESignature_Config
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ESignature_Config))
        Me.pnlLevel = New System.Windows.Forms.Panel()
        Me.cmbAutoSaveReport = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmbValidateGroupLocal = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmbDisplayDraftMode = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmbValidatePrint = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmbLoginUser = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmbValidateESiganture = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.cmbESignatureLevel = New System.Windows.Forms.ComboBox()
        Me.pnlSave = New System.Windows.Forms.Panel()
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.cmdRefresh = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.lblESignatureAlert = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtEsignatureGroup1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtEsignatureGroupLabel1 = New System.Windows.Forms.TextBox()
        Me.grpLevel1 = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmbESignatureComment1 = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.grpLevel2 = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmbESignatureComment2 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtEsignatureGroupLabel2 = New System.Windows.Forms.TextBox()
        Me.txtEsignatureGroup2 = New System.Windows.Forms.TextBox()
        Me.grpLevel3 = New System.Windows.Forms.GroupBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmbESignatureComment3 = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtEsignatureGroupLabel3 = New System.Windows.Forms.TextBox()
        Me.txtEsignatureGroup3 = New System.Windows.Forms.TextBox()
        Me.cmbLogIntervalFilter = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.pnlLevel.SuspendLayout()
        Me.pnlSave.SuspendLayout()
        Me.grpLevel1.SuspendLayout()
        Me.grpLevel2.SuspendLayout()
        Me.grpLevel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlLevel
        '
        Me.pnlLevel.Controls.Add(Me.cmbLogIntervalFilter)
        Me.pnlLevel.Controls.Add(Me.Label22)
        Me.pnlLevel.Controls.Add(Me.cmbAutoSaveReport)
        Me.pnlLevel.Controls.Add(Me.Label21)
        Me.pnlLevel.Controls.Add(Me.cmbValidateGroupLocal)
        Me.pnlLevel.Controls.Add(Me.Label17)
        Me.pnlLevel.Controls.Add(Me.cmbDisplayDraftMode)
        Me.pnlLevel.Controls.Add(Me.Label16)
        Me.pnlLevel.Controls.Add(Me.cmbValidatePrint)
        Me.pnlLevel.Controls.Add(Me.Label15)
        Me.pnlLevel.Controls.Add(Me.cmbLoginUser)
        Me.pnlLevel.Controls.Add(Me.Label14)
        Me.pnlLevel.Controls.Add(Me.cmbValidateESiganture)
        Me.pnlLevel.Controls.Add(Me.Label4)
        Me.pnlLevel.Controls.Add(Me.lblGroup)
        Me.pnlLevel.Controls.Add(Me.cmbESignatureLevel)
        Me.pnlLevel.Location = New System.Drawing.Point(7, 6)
        Me.pnlLevel.Name = "pnlLevel"
        Me.pnlLevel.Size = New System.Drawing.Size(678, 110)
        Me.pnlLevel.TabIndex = 0
        '
        'cmbAutoSaveReport
        '
        Me.cmbAutoSaveReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbAutoSaveReport.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAutoSaveReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAutoSaveReport.FormattingEnabled = True
        Me.cmbAutoSaveReport.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbAutoSaveReport.Location = New System.Drawing.Point(328, 77)
        Me.cmbAutoSaveReport.Name = "cmbAutoSaveReport"
        Me.cmbAutoSaveReport.Size = New System.Drawing.Size(62, 24)
        Me.cmbAutoSaveReport.TabIndex = 293
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(208, 80)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(114, 16)
        Me.Label21.TabIndex = 294
        Me.Label21.Text = "Auto Save Report"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbValidateGroupLocal
        '
        Me.cmbValidateGroupLocal.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbValidateGroupLocal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbValidateGroupLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbValidateGroupLocal.FormattingEnabled = True
        Me.cmbValidateGroupLocal.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbValidateGroupLocal.Location = New System.Drawing.Point(141, 77)
        Me.cmbValidateGroupLocal.Name = "cmbValidateGroupLocal"
        Me.cmbValidateGroupLocal.Size = New System.Drawing.Size(62, 24)
        Me.cmbValidateGroupLocal.TabIndex = 291
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(7, 80)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(134, 16)
        Me.Label17.TabIndex = 292
        Me.Label17.Text = "Validate Local Group"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbDisplayDraftMode
        '
        Me.cmbDisplayDraftMode.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbDisplayDraftMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDisplayDraftMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDisplayDraftMode.FormattingEnabled = True
        Me.cmbDisplayDraftMode.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbDisplayDraftMode.Location = New System.Drawing.Point(462, 44)
        Me.cmbDisplayDraftMode.Name = "cmbDisplayDraftMode"
        Me.cmbDisplayDraftMode.Size = New System.Drawing.Size(62, 24)
        Me.cmbDisplayDraftMode.TabIndex = 289
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(207, 47)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(250, 16)
        Me.Label16.TabIndex = 290
        Me.Label16.Text = "Draft Watermark For E-Signature Missing"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbValidatePrint
        '
        Me.cmbValidatePrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbValidatePrint.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbValidatePrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbValidatePrint.FormattingEnabled = True
        Me.cmbValidatePrint.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbValidatePrint.Location = New System.Drawing.Point(141, 44)
        Me.cmbValidatePrint.Name = "cmbValidatePrint"
        Me.cmbValidatePrint.Size = New System.Drawing.Size(62, 24)
        Me.cmbValidatePrint.TabIndex = 287
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(7, 47)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(87, 16)
        Me.Label15.TabIndex = 288
        Me.Label15.Text = "Validate Print"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbLoginUser
        '
        Me.cmbLoginUser.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbLoginUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLoginUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLoginUser.FormattingEnabled = True
        Me.cmbLoginUser.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLoginUser.Location = New System.Drawing.Point(609, 11)
        Me.cmbLoginUser.Name = "cmbLoginUser"
        Me.cmbLoginUser.Size = New System.Drawing.Size(62, 24)
        Me.cmbLoginUser.TabIndex = 285
        Me.ToolTip1.SetToolTip(Me.cmbLoginUser, "ALLOW ONLY CURRENT LOGIN USER TO E-SIGNATURE")
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(502, 15)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(103, 16)
        Me.Label14.TabIndex = 286
        Me.Label14.Text = "Only Login User"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbValidateESiganture
        '
        Me.cmbValidateESiganture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbValidateESiganture.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbValidateESiganture.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbValidateESiganture.FormattingEnabled = True
        Me.cmbValidateESiganture.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbValidateESiganture.Location = New System.Drawing.Point(422, 11)
        Me.cmbValidateESiganture.Name = "cmbValidateESiganture"
        Me.cmbValidateESiganture.Size = New System.Drawing.Size(62, 24)
        Me.cmbValidateESiganture.TabIndex = 283
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(287, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(131, 16)
        Me.Label4.TabIndex = 284
        Me.Label4.Text = "Validate E-Signature"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGroup
        '
        Me.lblGroup.AutoSize = True
        Me.lblGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGroup.Location = New System.Drawing.Point(7, 15)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(114, 16)
        Me.lblGroup.TabIndex = 184
        Me.lblGroup.Text = "E-Signature Level"
        '
        'cmbESignatureLevel
        '
        Me.cmbESignatureLevel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbESignatureLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbESignatureLevel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbESignatureLevel.FormattingEnabled = True
        Me.cmbESignatureLevel.Items.AddRange(New Object() {"Select Level", "1", "2", "3"})
        Me.cmbESignatureLevel.Location = New System.Drawing.Point(141, 11)
        Me.cmbESignatureLevel.Name = "cmbESignatureLevel"
        Me.cmbESignatureLevel.Size = New System.Drawing.Size(122, 24)
        Me.cmbESignatureLevel.TabIndex = 0
        '
        'pnlSave
        '
        Me.pnlSave.Controls.Add(Me.CheckedListBox1)
        Me.pnlSave.Controls.Add(Me.cmdRefresh)
        Me.pnlSave.Controls.Add(Me.cmdClose)
        Me.pnlSave.Controls.Add(Me.cmdUpdate)
        Me.pnlSave.Location = New System.Drawing.Point(189, 506)
        Me.pnlSave.Name = "pnlSave"
        Me.pnlSave.Size = New System.Drawing.Size(280, 60)
        Me.pnlSave.TabIndex = 4
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(256, 58)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(120, 94)
        Me.CheckedListBox1.TabIndex = 3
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
        'lblESignatureAlert
        '
        Me.lblESignatureAlert.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblESignatureAlert.ForeColor = System.Drawing.Color.Red
        Me.lblESignatureAlert.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.lblESignatureAlert.Location = New System.Drawing.Point(10, 471)
        Me.lblESignatureAlert.Name = "lblESignatureAlert"
        Me.lblESignatureAlert.Size = New System.Drawing.Size(620, 16)
        Me.lblESignatureAlert.TabIndex = 48
        Me.lblESignatureAlert.Text = "E-SIGNATURE MODULE IS NOT ACTIVATED"
        Me.lblESignatureAlert.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblESignatureAlert.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(22, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(117, 16)
        Me.Label1.TabIndex = 53
        Me.Label1.Text = "User Group Name"
        '
        'txtEsignatureGroup1
        '
        Me.txtEsignatureGroup1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtEsignatureGroup1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEsignatureGroup1.Location = New System.Drawing.Point(144, 22)
        Me.txtEsignatureGroup1.MaxLength = 100
        Me.txtEsignatureGroup1.Name = "txtEsignatureGroup1"
        Me.txtEsignatureGroup1.Size = New System.Drawing.Size(270, 22)
        Me.txtEsignatureGroup1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(134, 16)
        Me.Label2.TabIndex = 52
        Me.Label2.Text = "Group Display Name"
        '
        'txtEsignatureGroupLabel1
        '
        Me.txtEsignatureGroupLabel1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtEsignatureGroupLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEsignatureGroupLabel1.Location = New System.Drawing.Point(144, 51)
        Me.txtEsignatureGroupLabel1.MaxLength = 100
        Me.txtEsignatureGroupLabel1.Name = "txtEsignatureGroupLabel1"
        Me.txtEsignatureGroupLabel1.Size = New System.Drawing.Size(270, 22)
        Me.txtEsignatureGroupLabel1.TabIndex = 1
        '
        'grpLevel1
        '
        Me.grpLevel1.Controls.Add(Me.Label18)
        Me.grpLevel1.Controls.Add(Me.cmbESignatureComment1)
        Me.grpLevel1.Controls.Add(Me.Label5)
        Me.grpLevel1.Controls.Add(Me.Label2)
        Me.grpLevel1.Controls.Add(Me.Label3)
        Me.grpLevel1.Controls.Add(Me.Label1)
        Me.grpLevel1.Controls.Add(Me.txtEsignatureGroupLabel1)
        Me.grpLevel1.Controls.Add(Me.txtEsignatureGroup1)
        Me.grpLevel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLevel1.Location = New System.Drawing.Point(7, 122)
        Me.grpLevel1.Margin = New System.Windows.Forms.Padding(2)
        Me.grpLevel1.Name = "grpLevel1"
        Me.grpLevel1.Padding = New System.Windows.Forms.Padding(2)
        Me.grpLevel1.Size = New System.Drawing.Size(678, 109)
        Me.grpLevel1.TabIndex = 1
        Me.grpLevel1.TabStop = False
        Me.grpLevel1.Text = "E-Signature Level I"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(74, 83)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(65, 16)
        Me.Label18.TabIndex = 186
        Me.Label18.Text = "Comment"
        '
        'cmbESignatureComment1
        '
        Me.cmbESignatureComment1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbESignatureComment1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbESignatureComment1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbESignatureComment1.FormattingEnabled = True
        Me.cmbESignatureComment1.Items.AddRange(New Object() {"Only Comment", "Only Dropdown", "Dropdown Or Comment", "Dropdown And Comment"})
        Me.cmbESignatureComment1.Location = New System.Drawing.Point(144, 80)
        Me.cmbESignatureComment1.Name = "cmbESignatureComment1"
        Me.cmbESignatureComment1.Size = New System.Drawing.Size(270, 24)
        Me.cmbESignatureComment1.TabIndex = 185
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(430, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(193, 13)
        Me.Label5.TabIndex = 55
        Me.Label5.Text = "Label will be displayed on reporting Tool"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(430, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(239, 13)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = "e.g. Operator Group, user of this group can e-sign"
        '
        'grpLevel2
        '
        Me.grpLevel2.Controls.Add(Me.Label19)
        Me.grpLevel2.Controls.Add(Me.cmbESignatureComment2)
        Me.grpLevel2.Controls.Add(Me.Label6)
        Me.grpLevel2.Controls.Add(Me.Label7)
        Me.grpLevel2.Controls.Add(Me.Label8)
        Me.grpLevel2.Controls.Add(Me.Label9)
        Me.grpLevel2.Controls.Add(Me.txtEsignatureGroupLabel2)
        Me.grpLevel2.Controls.Add(Me.txtEsignatureGroup2)
        Me.grpLevel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLevel2.Location = New System.Drawing.Point(7, 238)
        Me.grpLevel2.Margin = New System.Windows.Forms.Padding(2)
        Me.grpLevel2.Name = "grpLevel2"
        Me.grpLevel2.Padding = New System.Windows.Forms.Padding(2)
        Me.grpLevel2.Size = New System.Drawing.Size(678, 110)
        Me.grpLevel2.TabIndex = 2
        Me.grpLevel2.TabStop = False
        Me.grpLevel2.Text = "E-Signature Level II"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(74, 83)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(65, 16)
        Me.Label19.TabIndex = 188
        Me.Label19.Text = "Comment"
        '
        'cmbESignatureComment2
        '
        Me.cmbESignatureComment2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbESignatureComment2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbESignatureComment2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbESignatureComment2.FormattingEnabled = True
        Me.cmbESignatureComment2.Items.AddRange(New Object() {"Only Comment", "Only Dropdown", "Dropdown Or Comment", "Dropdown And Comment"})
        Me.cmbESignatureComment2.Location = New System.Drawing.Point(144, 80)
        Me.cmbESignatureComment2.Name = "cmbESignatureComment2"
        Me.cmbESignatureComment2.Size = New System.Drawing.Size(270, 24)
        Me.cmbESignatureComment2.TabIndex = 187
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(430, 54)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(193, 13)
        Me.Label6.TabIndex = 55
        Me.Label6.Text = "Label will be displayed on reporting Tool"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(7, 55)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(134, 16)
        Me.Label7.TabIndex = 52
        Me.Label7.Text = "Group Display Name"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(430, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(248, 13)
        Me.Label8.TabIndex = 54
        Me.Label8.Text = "e.g. Supervisor Group, user of this group can e-sign"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(22, 27)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(117, 16)
        Me.Label9.TabIndex = 53
        Me.Label9.Text = "User Group Name"
        '
        'txtEsignatureGroupLabel2
        '
        Me.txtEsignatureGroupLabel2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtEsignatureGroupLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEsignatureGroupLabel2.Location = New System.Drawing.Point(144, 51)
        Me.txtEsignatureGroupLabel2.MaxLength = 100
        Me.txtEsignatureGroupLabel2.Name = "txtEsignatureGroupLabel2"
        Me.txtEsignatureGroupLabel2.Size = New System.Drawing.Size(270, 22)
        Me.txtEsignatureGroupLabel2.TabIndex = 1
        '
        'txtEsignatureGroup2
        '
        Me.txtEsignatureGroup2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtEsignatureGroup2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEsignatureGroup2.Location = New System.Drawing.Point(144, 22)
        Me.txtEsignatureGroup2.MaxLength = 100
        Me.txtEsignatureGroup2.Name = "txtEsignatureGroup2"
        Me.txtEsignatureGroup2.Size = New System.Drawing.Size(270, 22)
        Me.txtEsignatureGroup2.TabIndex = 0
        '
        'grpLevel3
        '
        Me.grpLevel3.Controls.Add(Me.Label20)
        Me.grpLevel3.Controls.Add(Me.cmbESignatureComment3)
        Me.grpLevel3.Controls.Add(Me.Label10)
        Me.grpLevel3.Controls.Add(Me.Label11)
        Me.grpLevel3.Controls.Add(Me.Label12)
        Me.grpLevel3.Controls.Add(Me.Label13)
        Me.grpLevel3.Controls.Add(Me.txtEsignatureGroupLabel3)
        Me.grpLevel3.Controls.Add(Me.txtEsignatureGroup3)
        Me.grpLevel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLevel3.Location = New System.Drawing.Point(7, 355)
        Me.grpLevel3.Margin = New System.Windows.Forms.Padding(2)
        Me.grpLevel3.Name = "grpLevel3"
        Me.grpLevel3.Padding = New System.Windows.Forms.Padding(2)
        Me.grpLevel3.Size = New System.Drawing.Size(678, 111)
        Me.grpLevel3.TabIndex = 3
        Me.grpLevel3.TabStop = False
        Me.grpLevel3.Text = "E-Signature Level III"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(74, 81)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(65, 16)
        Me.Label20.TabIndex = 190
        Me.Label20.Text = "Comment"
        '
        'cmbESignatureComment3
        '
        Me.cmbESignatureComment3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbESignatureComment3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbESignatureComment3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbESignatureComment3.FormattingEnabled = True
        Me.cmbESignatureComment3.Items.AddRange(New Object() {"Only Comment", "Only Dropdown", "Dropdown Or Comment", "Dropdown And Comment"})
        Me.cmbESignatureComment3.Location = New System.Drawing.Point(144, 78)
        Me.cmbESignatureComment3.Name = "cmbESignatureComment3"
        Me.cmbESignatureComment3.Size = New System.Drawing.Size(270, 24)
        Me.cmbESignatureComment3.TabIndex = 189
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(430, 54)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(193, 13)
        Me.Label10.TabIndex = 55
        Me.Label10.Text = "Label will be displayed on reporting Tool"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(7, 54)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(134, 16)
        Me.Label11.TabIndex = 52
        Me.Label11.Text = "Group Display Name"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(430, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(240, 13)
        Me.Label12.TabIndex = 54
        Me.Label12.Text = "e.g. Manager Group, user of this group can e-sign"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(22, 27)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(117, 16)
        Me.Label13.TabIndex = 53
        Me.Label13.Text = "User Group Name"
        '
        'txtEsignatureGroupLabel3
        '
        Me.txtEsignatureGroupLabel3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtEsignatureGroupLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEsignatureGroupLabel3.Location = New System.Drawing.Point(144, 50)
        Me.txtEsignatureGroupLabel3.MaxLength = 100
        Me.txtEsignatureGroupLabel3.Name = "txtEsignatureGroupLabel3"
        Me.txtEsignatureGroupLabel3.Size = New System.Drawing.Size(270, 22)
        Me.txtEsignatureGroupLabel3.TabIndex = 1
        '
        'txtEsignatureGroup3
        '
        Me.txtEsignatureGroup3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtEsignatureGroup3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEsignatureGroup3.Location = New System.Drawing.Point(144, 22)
        Me.txtEsignatureGroup3.MaxLength = 100
        Me.txtEsignatureGroup3.Name = "txtEsignatureGroup3"
        Me.txtEsignatureGroup3.Size = New System.Drawing.Size(270, 22)
        Me.txtEsignatureGroup3.TabIndex = 0
        '
        'cmbLogIntervalFilter
        '
        Me.cmbLogIntervalFilter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbLogIntervalFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLogIntervalFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLogIntervalFilter.FormattingEnabled = True
        Me.cmbLogIntervalFilter.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLogIntervalFilter.Location = New System.Drawing.Point(518, 77)
        Me.cmbLogIntervalFilter.Name = "cmbLogIntervalFilter"
        Me.cmbLogIntervalFilter.Size = New System.Drawing.Size(62, 24)
        Me.cmbLogIntervalFilter.TabIndex = 295
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(398, 80)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(109, 16)
        Me.Label22.TabIndex = 296
        Me.Label22.Text = "Log Interval Filter"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ESignature_Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(689, 563)
        Me.Controls.Add(Me.grpLevel3)
        Me.Controls.Add(Me.grpLevel2)
        Me.Controls.Add(Me.grpLevel1)
        Me.Controls.Add(Me.lblESignatureAlert)
        Me.Controls.Add(Me.pnlSave)
        Me.Controls.Add(Me.pnlLevel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ESignature_Config"
        Me.Text = "E-SIGNATURE SETUP"
        Me.pnlLevel.ResumeLayout(False)
        Me.pnlLevel.PerformLayout()
        Me.pnlSave.ResumeLayout(False)
        Me.grpLevel1.ResumeLayout(False)
        Me.grpLevel1.PerformLayout()
        Me.grpLevel2.ResumeLayout(False)
        Me.grpLevel2.PerformLayout()
        Me.grpLevel3.ResumeLayout(False)
        Me.grpLevel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlLevel As System.Windows.Forms.Panel
    Friend WithEvents pnlSave As System.Windows.Forms.Panel
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lblESignatureAlert As System.Windows.Forms.Label
    Friend WithEvents lblGroup As System.Windows.Forms.Label
    Friend WithEvents cmbESignatureLevel As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtEsignatureGroup1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtEsignatureGroupLabel1 As System.Windows.Forms.TextBox
    Friend WithEvents grpLevel1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents grpLevel2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtEsignatureGroupLabel2 As System.Windows.Forms.TextBox
    Friend WithEvents txtEsignatureGroup2 As System.Windows.Forms.TextBox
    Friend WithEvents grpLevel3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtEsignatureGroupLabel3 As System.Windows.Forms.TextBox
    Friend WithEvents txtEsignatureGroup3 As System.Windows.Forms.TextBox
    Friend WithEvents cmbValidateESiganture As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cmbLoginUser As ComboBox
    Friend WithEvents Label14 As Label
    Friend WithEvents cmbDisplayDraftMode As ComboBox
    Friend WithEvents Label16 As Label
    Friend WithEvents cmbValidatePrint As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents cmbValidateGroupLocal As ComboBox
    Friend WithEvents Label17 As Label
    Friend WithEvents CheckedListBox1 As CheckedListBox
    Friend WithEvents Label18 As Label
    Friend WithEvents cmbESignatureComment1 As ComboBox
    Friend WithEvents Label19 As Label
    Friend WithEvents cmbESignatureComment2 As ComboBox
    Friend WithEvents Label20 As Label
    Friend WithEvents cmbESignatureComment3 As ComboBox
    Friend WithEvents cmbAutoSaveReport As ComboBox
    Friend WithEvents Label21 As Label
    Friend WithEvents cmbLogIntervalFilter As ComboBox
    Friend WithEvents Label22 As Label
End Class
