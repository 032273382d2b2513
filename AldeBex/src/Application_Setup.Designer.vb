<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Application_Setup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Application_Setup))
        Me.pnlOPC = New System.Windows.Forms.Panel()
        Me.cmbDataCaching = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtFilePath = New System.Windows.Forms.TextBox()
        Me.cmdFilePath = New System.Windows.Forms.Button()
        Me.lblLastModification = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnRClearImage = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnRBrowse = New System.Windows.Forms.Button()
        Me.picRightLogo = New System.Windows.Forms.PictureBox()
        Me.btnClearImage = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.picLeftLogo = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtApplicationName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCompanyName = New System.Windows.Forms.TextBox()
        Me.pnlSave = New System.Windows.Forms.Panel()
        Me.cmdRefresh = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.pnlOPC.SuspendLayout()
        CType(Me.picRightLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLeftLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSave.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlOPC
        '
        Me.pnlOPC.Controls.Add(Me.cmbDataCaching)
        Me.pnlOPC.Controls.Add(Me.Label4)
        Me.pnlOPC.Controls.Add(Me.Button1)
        Me.pnlOPC.Controls.Add(Me.txtFilePath)
        Me.pnlOPC.Controls.Add(Me.cmdFilePath)
        Me.pnlOPC.Controls.Add(Me.lblLastModification)
        Me.pnlOPC.Controls.Add(Me.Button3)
        Me.pnlOPC.Controls.Add(Me.Button2)
        Me.pnlOPC.Controls.Add(Me.Label11)
        Me.pnlOPC.Controls.Add(Me.Label9)
        Me.pnlOPC.Controls.Add(Me.Label3)
        Me.pnlOPC.Controls.Add(Me.btnRClearImage)
        Me.pnlOPC.Controls.Add(Me.Label10)
        Me.pnlOPC.Controls.Add(Me.btnRBrowse)
        Me.pnlOPC.Controls.Add(Me.picRightLogo)
        Me.pnlOPC.Controls.Add(Me.btnClearImage)
        Me.pnlOPC.Controls.Add(Me.Label8)
        Me.pnlOPC.Controls.Add(Me.btnBrowse)
        Me.pnlOPC.Controls.Add(Me.picLeftLogo)
        Me.pnlOPC.Controls.Add(Me.Label1)
        Me.pnlOPC.Controls.Add(Me.txtApplicationName)
        Me.pnlOPC.Controls.Add(Me.Label2)
        Me.pnlOPC.Controls.Add(Me.txtCompanyName)
        Me.pnlOPC.Location = New System.Drawing.Point(10, 11)
        Me.pnlOPC.Name = "pnlOPC"
        Me.pnlOPC.Size = New System.Drawing.Size(620, 404)
        Me.pnlOPC.TabIndex = 0
        '
        'cmbDataCaching
        '
        Me.cmbDataCaching.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbDataCaching.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDataCaching.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDataCaching.FormattingEnabled = True
        Me.cmbDataCaching.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbDataCaching.Location = New System.Drawing.Point(140, 160)
        Me.cmbDataCaching.Name = "cmbDataCaching"
        Me.cmbDataCaching.Size = New System.Drawing.Size(88, 24)
        Me.cmbDataCaching.TabIndex = 215
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(43, 160)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 16)
        Me.Label4.TabIndex = 214
        Me.Label4.Text = "Data Caching *"
        '
        'Button1
        '
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(6, 79)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 23)
        Me.Button1.TabIndex = 213
        Me.ToolTip1.SetToolTip(Me.Button1, "FILE PATH WHERE REPORTS WILL BE SAVED WHEN THEY ARE GETTING VIEWED")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtFilePath
        '
        Me.txtFilePath.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtFilePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilePath.Location = New System.Drawing.Point(140, 86)
        Me.txtFilePath.MaxLength = 5000
        Me.txtFilePath.Multiline = True
        Me.txtFilePath.Name = "txtFilePath"
        Me.txtFilePath.Size = New System.Drawing.Size(369, 67)
        Me.txtFilePath.TabIndex = 184
        '
        'cmdFilePath
        '
        Me.cmdFilePath.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdFilePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmdFilePath.ForeColor = System.Drawing.Color.Navy
        Me.cmdFilePath.Location = New System.Drawing.Point(515, 86)
        Me.cmdFilePath.Name = "cmdFilePath"
        Me.cmdFilePath.Size = New System.Drawing.Size(89, 28)
        Me.cmdFilePath.TabIndex = 2
        Me.cmdFilePath.Text = "Browse"
        Me.cmdFilePath.UseVisualStyleBackColor = True
        '
        'lblLastModification
        '
        Me.lblLastModification.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastModification.Location = New System.Drawing.Point(297, 353)
        Me.lblLastModification.Name = "lblLastModification"
        Me.lblLastModification.Size = New System.Drawing.Size(321, 16)
        Me.lblLastModification.TabIndex = 182
        '
        'Button3
        '
        Me.Button3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button3.FlatAppearance.BorderSize = 0
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(70, 210)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(25, 23)
        Me.Button3.TabIndex = 181
        Me.ToolTip1.SetToolTip(Me.Button3, "LOGO Displayed on Left side of Report")
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(70, 317)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(25, 23)
        Me.Button2.TabIndex = 180
        Me.ToolTip1.SetToolTip(Me.Button2, "LOGO Displayed on Right side of Report")
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(45, 192)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 16)
        Me.Label11.TabIndex = 179
        Me.Label11.Text = "LEFT LOGO"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(36, 296)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 16)
        Me.Label9.TabIndex = 178
        Me.Label9.Text = "RIGHT LOGO"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(36, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 16)
        Me.Label3.TabIndex = 168
        Me.Label3.Text = "Report File Path"
        '
        'btnRClearImage
        '
        Me.btnRClearImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnRClearImage.FlatAppearance.BorderSize = 0
        Me.btnRClearImage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRClearImage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnRClearImage.ForeColor = System.Drawing.Color.Navy
        Me.btnRClearImage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRClearImage.Location = New System.Drawing.Point(320, 369)
        Me.btnRClearImage.Name = "btnRClearImage"
        Me.btnRClearImage.Size = New System.Drawing.Size(89, 28)
        Me.btnRClearImage.TabIndex = 6
        Me.btnRClearImage.Text = "&Clear Image"
        Me.btnRClearImage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRClearImage.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(327, 343)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(76, 13)
        Me.Label10.TabIndex = 164
        Me.Label10.Text = "100 px x 50 px"
        '
        'btnRBrowse
        '
        Me.btnRBrowse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnRBrowse.ForeColor = System.Drawing.Color.Navy
        Me.btnRBrowse.Location = New System.Drawing.Point(320, 304)
        Me.btnRBrowse.Name = "btnRBrowse"
        Me.btnRBrowse.Size = New System.Drawing.Size(89, 28)
        Me.btnRBrowse.TabIndex = 5
        Me.btnRBrowse.Text = "Browse"
        Me.btnRBrowse.UseVisualStyleBackColor = True
        '
        'picRightLogo
        '
        Me.picRightLogo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picRightLogo.Location = New System.Drawing.Point(140, 296)
        Me.picRightLogo.Name = "picRightLogo"
        Me.picRightLogo.Size = New System.Drawing.Size(150, 100)
        Me.picRightLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picRightLogo.TabIndex = 163
        Me.picRightLogo.TabStop = False
        '
        'btnClearImage
        '
        Me.btnClearImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnClearImage.FlatAppearance.BorderSize = 0
        Me.btnClearImage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClearImage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnClearImage.ForeColor = System.Drawing.Color.Navy
        Me.btnClearImage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearImage.Location = New System.Drawing.Point(320, 247)
        Me.btnClearImage.Name = "btnClearImage"
        Me.btnClearImage.Size = New System.Drawing.Size(89, 28)
        Me.btnClearImage.TabIndex = 4
        Me.btnClearImage.Text = "&Clear Image"
        Me.btnClearImage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearImage.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(327, 230)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(76, 13)
        Me.Label8.TabIndex = 159
        Me.Label8.Text = "100 px x 50 px"
        '
        'btnBrowse
        '
        Me.btnBrowse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnBrowse.ForeColor = System.Drawing.Color.Navy
        Me.btnBrowse.Location = New System.Drawing.Point(320, 192)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(89, 28)
        Me.btnBrowse.TabIndex = 3
        Me.btnBrowse.Text = "Browse"
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'picLeftLogo
        '
        Me.picLeftLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picLeftLogo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picLeftLogo.Location = New System.Drawing.Point(140, 192)
        Me.picLeftLogo.Name = "picLeftLogo"
        Me.picLeftLogo.Size = New System.Drawing.Size(150, 100)
        Me.picLeftLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picLeftLogo.TabIndex = 158
        Me.picLeftLogo.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(17, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(123, 16)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "Application Name *"
        '
        'txtApplicationName
        '
        Me.txtApplicationName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtApplicationName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtApplicationName.Location = New System.Drawing.Point(140, 48)
        Me.txtApplicationName.MaxLength = 100
        Me.txtApplicationName.Name = "txtApplicationName"
        Me.txtApplicationName.Size = New System.Drawing.Size(466, 22)
        Me.txtApplicationName.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(26, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 16)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "Company Name *"
        '
        'txtCompanyName
        '
        Me.txtCompanyName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtCompanyName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompanyName.Location = New System.Drawing.Point(140, 10)
        Me.txtCompanyName.MaxLength = 100
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.Size = New System.Drawing.Size(466, 22)
        Me.txtCompanyName.TabIndex = 0
        '
        'pnlSave
        '
        Me.pnlSave.Controls.Add(Me.cmdRefresh)
        Me.pnlSave.Controls.Add(Me.cmdClose)
        Me.pnlSave.Controls.Add(Me.cmdUpdate)
        Me.pnlSave.Location = New System.Drawing.Point(180, 421)
        Me.pnlSave.Name = "pnlSave"
        Me.pnlSave.Size = New System.Drawing.Size(280, 60)
        Me.pnlSave.TabIndex = 1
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
        'Application_Setup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(646, 484)
        Me.Controls.Add(Me.pnlSave)
        Me.Controls.Add(Me.pnlOPC)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Application_Setup"
        Me.Text = "APPLICATION SETUP"
        Me.pnlOPC.ResumeLayout(False)
        Me.pnlOPC.PerformLayout()
        CType(Me.picRightLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLeftLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSave.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlOPC As Panel
    Friend WithEvents txtCompanyName As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents pnlSave As Panel
    Friend WithEvents cmdClose As Button
    Friend WithEvents cmdUpdate As Button
    Friend WithEvents Timer1 As Timer
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Label1 As Label
    Friend WithEvents txtApplicationName As TextBox
    Friend WithEvents btnClearImage As Button
    Friend WithEvents Label8 As Label
    Friend WithEvents btnBrowse As Button
    Friend WithEvents picLeftLogo As PictureBox
    Friend WithEvents Label10 As Label
    Friend WithEvents btnRBrowse As Button
    Friend WithEvents picRightLogo As PictureBox
    Friend WithEvents btnRClearImage As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents Button3 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Label11 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents cmdRefresh As Button
    Friend WithEvents lblLastModification As Label
    Friend WithEvents txtFilePath As TextBox
    Friend WithEvents cmdFilePath As Button
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents Button1 As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents cmbDataCaching As ComboBox
End Class
