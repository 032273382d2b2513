<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SMTP_Config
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SMTP_Config))
        Me.pnlOPC = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.optSSLNo = New System.Windows.Forms.RadioButton()
        Me.optSSLYes = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.optAuthenticationNo = New System.Windows.Forms.RadioButton()
        Me.optAuthenticationYes = New System.Windows.Forms.RadioButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtSMTPSignature = New System.Windows.Forms.TextBox()
        Me.cmdSendMail = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtEmailAddress = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSMTPPort = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblLastModification = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSMTPPassword = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSMTPUserName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSMTPAddress = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSMTPEmail = New System.Windows.Forms.TextBox()
        Me.pnlSave = New System.Windows.Forms.Panel()
        Me.cmdRefresh = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtLogoAlignment = New System.Windows.Forms.TextBox()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.pnlOPC.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlSave.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlOPC
        '
        Me.pnlOPC.Controls.Add(Me.Panel2)
        Me.pnlOPC.Controls.Add(Me.Panel1)
        Me.pnlOPC.Controls.Add(Me.Label8)
        Me.pnlOPC.Controls.Add(Me.txtSMTPSignature)
        Me.pnlOPC.Controls.Add(Me.cmdSendMail)
        Me.pnlOPC.Controls.Add(Me.Label7)
        Me.pnlOPC.Controls.Add(Me.txtEmailAddress)
        Me.pnlOPC.Controls.Add(Me.Label6)
        Me.pnlOPC.Controls.Add(Me.Label5)
        Me.pnlOPC.Controls.Add(Me.txtSMTPPort)
        Me.pnlOPC.Controls.Add(Me.Label10)
        Me.pnlOPC.Controls.Add(Me.lblLastModification)
        Me.pnlOPC.Controls.Add(Me.Button1)
        Me.pnlOPC.Controls.Add(Me.Label4)
        Me.pnlOPC.Controls.Add(Me.txtSMTPPassword)
        Me.pnlOPC.Controls.Add(Me.Label3)
        Me.pnlOPC.Controls.Add(Me.txtSMTPUserName)
        Me.pnlOPC.Controls.Add(Me.Label1)
        Me.pnlOPC.Controls.Add(Me.txtSMTPAddress)
        Me.pnlOPC.Controls.Add(Me.Label2)
        Me.pnlOPC.Controls.Add(Me.txtSMTPEmail)
        Me.pnlOPC.Location = New System.Drawing.Point(10, 11)
        Me.pnlOPC.Name = "pnlOPC"
        Me.pnlOPC.Size = New System.Drawing.Size(664, 523)
        Me.pnlOPC.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.optSSLNo)
        Me.Panel2.Controls.Add(Me.optSSLYes)
        Me.Panel2.Location = New System.Drawing.Point(145, 241)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(154, 40)
        Me.Panel2.TabIndex = 6
        '
        'optSSLNo
        '
        Me.optSSLNo.AutoSize = True
        Me.optSSLNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optSSLNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSSLNo.Location = New System.Drawing.Point(56, 10)
        Me.optSSLNo.Name = "optSSLNo"
        Me.optSSLNo.Size = New System.Drawing.Size(44, 20)
        Me.optSSLNo.TabIndex = 1
        Me.optSSLNo.Text = "No"
        Me.optSSLNo.UseVisualStyleBackColor = True
        '
        'optSSLYes
        '
        Me.optSSLYes.AutoSize = True
        Me.optSSLYes.Checked = True
        Me.optSSLYes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optSSLYes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSSLYes.Location = New System.Drawing.Point(9, 10)
        Me.optSSLYes.Name = "optSSLYes"
        Me.optSSLYes.Size = New System.Drawing.Size(50, 20)
        Me.optSSLYes.TabIndex = 0
        Me.optSSLYes.TabStop = True
        Me.optSSLYes.Text = "Yes"
        Me.optSSLYes.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.optAuthenticationNo)
        Me.Panel1.Controls.Add(Me.optAuthenticationYes)
        Me.Panel1.Location = New System.Drawing.Point(145, 81)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(154, 40)
        Me.Panel1.TabIndex = 2
        '
        'optAuthenticationNo
        '
        Me.optAuthenticationNo.AutoSize = True
        Me.optAuthenticationNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optAuthenticationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAuthenticationNo.Location = New System.Drawing.Point(58, 9)
        Me.optAuthenticationNo.Name = "optAuthenticationNo"
        Me.optAuthenticationNo.Size = New System.Drawing.Size(44, 20)
        Me.optAuthenticationNo.TabIndex = 1
        Me.optAuthenticationNo.Text = "No"
        Me.optAuthenticationNo.UseVisualStyleBackColor = True
        '
        'optAuthenticationYes
        '
        Me.optAuthenticationYes.AutoSize = True
        Me.optAuthenticationYes.Checked = True
        Me.optAuthenticationYes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optAuthenticationYes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAuthenticationYes.Location = New System.Drawing.Point(8, 9)
        Me.optAuthenticationYes.Name = "optAuthenticationYes"
        Me.optAuthenticationYes.Size = New System.Drawing.Size(50, 20)
        Me.optAuthenticationYes.TabIndex = 0
        Me.optAuthenticationYes.TabStop = True
        Me.optAuthenticationYes.Text = "Yes"
        Me.optAuthenticationYes.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(66, 322)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 16)
        Me.Label8.TabIndex = 194
        Me.Label8.Text = "Signature"
        '
        'txtSMTPSignature
        '
        Me.txtSMTPSignature.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSMTPSignature.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSMTPSignature.Location = New System.Drawing.Point(145, 320)
        Me.txtSMTPSignature.MaxLength = 500
        Me.txtSMTPSignature.Multiline = True
        Me.txtSMTPSignature.Name = "txtSMTPSignature"
        Me.txtSMTPSignature.Size = New System.Drawing.Size(368, 159)
        Me.txtSMTPSignature.TabIndex = 9
        '
        'cmdSendMail
        '
        Me.cmdSendMail.BackColor = System.Drawing.Color.Transparent
        Me.cmdSendMail.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSendMail.FlatAppearance.BorderSize = 0
        Me.cmdSendMail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSendMail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSendMail.ForeColor = System.Drawing.Color.Black
        Me.cmdSendMail.Image = CType(resources.GetObject("cmdSendMail.Image"), System.Drawing.Image)
        Me.cmdSendMail.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdSendMail.Location = New System.Drawing.Point(526, 266)
        Me.cmdSendMail.Name = "cmdSendMail"
        Me.cmdSendMail.Size = New System.Drawing.Size(96, 67)
        Me.cmdSendMail.TabIndex = 8
        Me.cmdSendMail.Text = "&Send Test Mail"
        Me.cmdSendMail.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdSendMail.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.cmdSendMail, "SEND TEST MAIL")
        Me.cmdSendMail.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(66, 292)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 16)
        Me.Label7.TabIndex = 192
        Me.Label7.Text = "Test Email"
        '
        'txtEmailAddress
        '
        Me.txtEmailAddress.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtEmailAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailAddress.Location = New System.Drawing.Point(145, 289)
        Me.txtEmailAddress.MaxLength = 300
        Me.txtEmailAddress.Name = "txtEmailAddress"
        Me.txtEmailAddress.Size = New System.Drawing.Size(368, 23)
        Me.txtEmailAddress.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(15, 253)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(128, 16)
        Me.Label6.TabIndex = 190
        Me.Label6.Text = "SMTP SSL Enabled"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(64, 213)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(73, 16)
        Me.Label5.TabIndex = 189
        Me.Label5.Text = "SMTP Port"
        '
        'txtSMTPPort
        '
        Me.txtSMTPPort.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSMTPPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSMTPPort.Location = New System.Drawing.Point(145, 210)
        Me.txtSMTPPort.MaxLength = 100
        Me.txtSMTPPort.Name = "txtSMTPPort"
        Me.txtSMTPPort.Size = New System.Drawing.Size(466, 23)
        Me.txtSMTPPort.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(8, 93)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(132, 16)
        Me.Label10.TabIndex = 185
        Me.Label10.Text = "SMTP Authentication"
        '
        'lblLastModification
        '
        Me.lblLastModification.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastModification.Location = New System.Drawing.Point(331, 487)
        Me.lblLastModification.Name = "lblLastModification"
        Me.lblLastModification.Size = New System.Drawing.Size(321, 16)
        Me.lblLastModification.TabIndex = 182
        '
        'Button1
        '
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(618, 10)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 23)
        Me.Button1.TabIndex = 175
        Me.ToolTip1.SetToolTip(Me.Button1, "To be Displayed on Top side of the Report")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(32, 172)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(109, 16)
        Me.Label4.TabIndex = 170
        Me.Label4.Text = "SMTP Password"
        '
        'txtSMTPPassword
        '
        Me.txtSMTPPassword.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSMTPPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSMTPPassword.Location = New System.Drawing.Point(145, 170)
        Me.txtSMTPPassword.MaxLength = 100
        Me.txtSMTPPassword.Name = "txtSMTPPassword"
        Me.txtSMTPPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSMTPPassword.Size = New System.Drawing.Size(466, 23)
        Me.txtSMTPPassword.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(61, 132)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 16)
        Me.Label3.TabIndex = 168
        Me.Label3.Text = "SMTP User"
        '
        'txtSMTPUserName
        '
        Me.txtSMTPUserName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSMTPUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSMTPUserName.Location = New System.Drawing.Point(145, 129)
        Me.txtSMTPUserName.MaxLength = 100
        Me.txtSMTPUserName.Name = "txtSMTPUserName"
        Me.txtSMTPUserName.Size = New System.Drawing.Size(466, 23)
        Me.txtSMTPUserName.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(52, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "SMTP Email*"
        '
        'txtSMTPAddress
        '
        Me.txtSMTPAddress.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSMTPAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSMTPAddress.Location = New System.Drawing.Point(145, 10)
        Me.txtSMTPAddress.MaxLength = 100
        Me.txtSMTPAddress.Name = "txtSMTPAddress"
        Me.txtSMTPAddress.Size = New System.Drawing.Size(466, 23)
        Me.txtSMTPAddress.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(33, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 16)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "SMTP Address *"
        '
        'txtSMTPEmail
        '
        Me.txtSMTPEmail.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSMTPEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSMTPEmail.Location = New System.Drawing.Point(145, 49)
        Me.txtSMTPEmail.MaxLength = 100
        Me.txtSMTPEmail.Name = "txtSMTPEmail"
        Me.txtSMTPEmail.Size = New System.Drawing.Size(466, 23)
        Me.txtSMTPEmail.TabIndex = 1
        '
        'pnlSave
        '
        Me.pnlSave.Controls.Add(Me.cmdRefresh)
        Me.pnlSave.Controls.Add(Me.cmdClose)
        Me.pnlSave.Controls.Add(Me.cmdUpdate)
        Me.pnlSave.Location = New System.Drawing.Point(201, 541)
        Me.pnlSave.Name = "pnlSave"
        Me.pnlSave.Size = New System.Drawing.Size(280, 60)
        Me.pnlSave.TabIndex = 0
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
        'txtLogoAlignment
        '
        Me.txtLogoAlignment.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtLogoAlignment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLogoAlignment.Location = New System.Drawing.Point(550, 380)
        Me.txtLogoAlignment.MaxLength = 50
        Me.txtLogoAlignment.Name = "txtLogoAlignment"
        Me.txtLogoAlignment.Size = New System.Drawing.Size(50, 22)
        Me.txtLogoAlignment.TabIndex = 175
        Me.txtLogoAlignment.Visible = False
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        '
        'SMTP_Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(687, 609)
        Me.Controls.Add(Me.txtLogoAlignment)
        Me.Controls.Add(Me.pnlSave)
        Me.Controls.Add(Me.pnlOPC)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SMTP_Config"
        Me.Text = "SMTP CONFIG"
        Me.pnlOPC.ResumeLayout(False)
        Me.pnlOPC.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlSave.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pnlOPC As System.Windows.Forms.Panel
    Friend WithEvents txtSMTPEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlSave As System.Windows.Forms.Panel
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSMTPAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSMTPPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSMTPUserName As System.Windows.Forms.TextBox
    Friend WithEvents txtLogoAlignment As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents lblLastModification As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents optSSLNo As System.Windows.Forms.RadioButton
    Friend WithEvents optSSLYes As System.Windows.Forms.RadioButton
    Friend WithEvents txtSMTPPort As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents optAuthenticationNo As System.Windows.Forms.RadioButton
    Friend WithEvents optAuthenticationYes As System.Windows.Forms.RadioButton
    Friend WithEvents txtEmailAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdSendMail As System.Windows.Forms.Button
    Friend WithEvents txtSMTPSignature As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
End Class
