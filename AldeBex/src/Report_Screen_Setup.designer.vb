<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Report_Screen_Setup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Report_Screen_Setup))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.cmbControlFontDetails = New System.Windows.Forms.Button()
        Me.cmdReportTypeFont = New System.Windows.Forms.Button()
        Me.cmdCompanyFontDetails = New System.Windows.Forms.Button()
        Me.cmdReportScreen = New System.Windows.Forms.Button()
        Me.cmdReset = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmbSort = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbControlSectionColor = New System.Windows.Forms.ComboBox()
        Me.cmbReportTypeColor = New System.Windows.Forms.ComboBox()
        Me.lblControlSectionColor = New System.Windows.Forms.Label()
        Me.lblReportTypeColor = New System.Windows.Forms.Label()
        Me.lblLogoSectionColor = New System.Windows.Forms.Label()
        Me.cmbLogoSectionColor = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.optControlValidation_N = New System.Windows.Forms.RadioButton()
        Me.optControlValidation_Y = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtRecodId = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmbReportType = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtControlDropDwonValue = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbControlType = New System.Windows.Forms.ComboBox()
        Me.pnlDisplay = New System.Windows.Forms.Panel()
        Me.optNo = New System.Windows.Forms.RadioButton()
        Me.optYes = New System.Windows.Forms.RadioButton()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSectionText = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbSection = New System.Windows.Forms.ComboBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlDisplay.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        '
        'ToolTip1
        '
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
        Me.cmdUpdate.Location = New System.Drawing.Point(177, 328)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(101, 32)
        Me.cmdUpdate.TabIndex = 5
        Me.cmdUpdate.Text = "&Update"
        Me.cmdUpdate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdUpdate, "UPDATE CONFIGURATION")
        Me.cmdUpdate.UseVisualStyleBackColor = False
        '
        'cmbControlFontDetails
        '
        Me.cmbControlFontDetails.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmbControlFontDetails.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbControlFontDetails.FlatAppearance.BorderSize = 0
        Me.cmbControlFontDetails.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbControlFontDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbControlFontDetails.ForeColor = System.Drawing.Color.Blue
        Me.cmbControlFontDetails.Image = CType(resources.GetObject("cmbControlFontDetails.Image"), System.Drawing.Image)
        Me.cmbControlFontDetails.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmbControlFontDetails.Location = New System.Drawing.Point(422, 54)
        Me.cmbControlFontDetails.Name = "cmbControlFontDetails"
        Me.cmbControlFontDetails.Size = New System.Drawing.Size(137, 32)
        Me.cmbControlFontDetails.TabIndex = 7
        Me.cmbControlFontDetails.Text = "Control Font"
        Me.cmbControlFontDetails.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmbControlFontDetails, "SET CONTROL FONT DETAILS")
        Me.cmbControlFontDetails.UseVisualStyleBackColor = True
        '
        'cmdReportTypeFont
        '
        Me.cmdReportTypeFont.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdReportTypeFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdReportTypeFont.FlatAppearance.BorderSize = 0
        Me.cmdReportTypeFont.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdReportTypeFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReportTypeFont.ForeColor = System.Drawing.Color.Blue
        Me.cmdReportTypeFont.Image = CType(resources.GetObject("cmdReportTypeFont.Image"), System.Drawing.Image)
        Me.cmdReportTypeFont.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdReportTypeFont.Location = New System.Drawing.Point(422, 92)
        Me.cmdReportTypeFont.Name = "cmdReportTypeFont"
        Me.cmdReportTypeFont.Size = New System.Drawing.Size(169, 32)
        Me.cmdReportTypeFont.TabIndex = 6
        Me.cmdReportTypeFont.Text = "Report Type Font"
        Me.cmdReportTypeFont.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdReportTypeFont, "SET REPORT TYPE FONT DETAILS")
        Me.cmdReportTypeFont.UseVisualStyleBackColor = True
        '
        'cmdCompanyFontDetails
        '
        Me.cmdCompanyFontDetails.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdCompanyFontDetails.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCompanyFontDetails.FlatAppearance.BorderSize = 0
        Me.cmdCompanyFontDetails.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCompanyFontDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCompanyFontDetails.ForeColor = System.Drawing.Color.Blue
        Me.cmdCompanyFontDetails.Image = CType(resources.GetObject("cmdCompanyFontDetails.Image"), System.Drawing.Image)
        Me.cmdCompanyFontDetails.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCompanyFontDetails.Location = New System.Drawing.Point(422, 15)
        Me.cmdCompanyFontDetails.Name = "cmdCompanyFontDetails"
        Me.cmdCompanyFontDetails.Size = New System.Drawing.Size(146, 32)
        Me.cmdCompanyFontDetails.TabIndex = 5
        Me.cmdCompanyFontDetails.Text = "Company Font"
        Me.cmdCompanyFontDetails.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdCompanyFontDetails, "SET COMPANY FONT DETAILS")
        Me.cmdCompanyFontDetails.UseVisualStyleBackColor = True
        '
        'cmdReportScreen
        '
        Me.cmdReportScreen.BackColor = System.Drawing.Color.Transparent
        Me.cmdReportScreen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdReportScreen.FlatAppearance.BorderSize = 0
        Me.cmdReportScreen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdReportScreen.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReportScreen.ForeColor = System.Drawing.Color.Black
        Me.cmdReportScreen.Image = CType(resources.GetObject("cmdReportScreen.Image"), System.Drawing.Image)
        Me.cmdReportScreen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdReportScreen.Location = New System.Drawing.Point(177, 172)
        Me.cmdReportScreen.Name = "cmdReportScreen"
        Me.cmdReportScreen.Size = New System.Drawing.Size(227, 32)
        Me.cmdReportScreen.TabIndex = 4
        Me.cmdReportScreen.Text = "&Update Screen Apperance"
        Me.cmdReportScreen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdReportScreen, "UPDATE CONFIGURATION")
        Me.cmdReportScreen.UseVisualStyleBackColor = False
        '
        'cmdReset
        '
        Me.cmdReset.BackColor = System.Drawing.Color.Transparent
        Me.cmdReset.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdReset.FlatAppearance.BorderSize = 0
        Me.cmdReset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdReset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReset.ForeColor = System.Drawing.Color.Black
        Me.cmdReset.Image = CType(resources.GetObject("cmdReset.Image"), System.Drawing.Image)
        Me.cmdReset.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdReset.Location = New System.Drawing.Point(520, 18)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(48, 32)
        Me.cmdReset.TabIndex = 7
        Me.cmdReset.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdReset, "RESET SETTINGS")
        Me.cmdReset.UseVisualStyleBackColor = False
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
        Me.cmdClose.Location = New System.Drawing.Point(279, 332)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(101, 32)
        Me.cmdClose.TabIndex = 6
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbSort)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.cmdReportScreen)
        Me.GroupBox1.Controls.Add(Me.cmbControlFontDetails)
        Me.GroupBox1.Controls.Add(Me.cmdReportTypeFont)
        Me.GroupBox1.Controls.Add(Me.cmbControlSectionColor)
        Me.GroupBox1.Controls.Add(Me.cmbReportTypeColor)
        Me.GroupBox1.Controls.Add(Me.lblControlSectionColor)
        Me.GroupBox1.Controls.Add(Me.lblReportTypeColor)
        Me.GroupBox1.Controls.Add(Me.lblLogoSectionColor)
        Me.GroupBox1.Controls.Add(Me.cmbLogoSectionColor)
        Me.GroupBox1.Controls.Add(Me.cmdCompanyFontDetails)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(9, 10)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox1.Size = New System.Drawing.Size(598, 210)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Report Screen Apperance"
        '
        'cmbSort
        '
        Me.cmbSort.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbSort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSort.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cmbSort.FormattingEnabled = True
        Me.cmbSort.Items.AddRange(New Object() {"Name", "Sr.No"})
        Me.cmbSort.Location = New System.Drawing.Point(177, 134)
        Me.cmbSort.Name = "cmbSort"
        Me.cmbSort.Size = New System.Drawing.Size(228, 25)
        Me.cmbSort.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(48, 137)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 16)
        Me.Label6.TabIndex = 226
        Me.Label6.Text = "Sort Records By"
        '
        'cmbControlSectionColor
        '
        Me.cmbControlSectionColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbControlSectionColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbControlSectionColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cmbControlSectionColor.FormattingEnabled = True
        Me.cmbControlSectionColor.Location = New System.Drawing.Point(177, 58)
        Me.cmbControlSectionColor.Name = "cmbControlSectionColor"
        Me.cmbControlSectionColor.Size = New System.Drawing.Size(228, 25)
        Me.cmbControlSectionColor.TabIndex = 1
        '
        'cmbReportTypeColor
        '
        Me.cmbReportTypeColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbReportTypeColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReportTypeColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cmbReportTypeColor.FormattingEnabled = True
        Me.cmbReportTypeColor.Location = New System.Drawing.Point(177, 96)
        Me.cmbReportTypeColor.Name = "cmbReportTypeColor"
        Me.cmbReportTypeColor.Size = New System.Drawing.Size(228, 25)
        Me.cmbReportTypeColor.TabIndex = 2
        '
        'lblControlSectionColor
        '
        Me.lblControlSectionColor.AutoSize = True
        Me.lblControlSectionColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblControlSectionColor.Location = New System.Drawing.Point(30, 61)
        Me.lblControlSectionColor.Name = "lblControlSectionColor"
        Me.lblControlSectionColor.Size = New System.Drawing.Size(133, 16)
        Me.lblControlSectionColor.TabIndex = 224
        Me.lblControlSectionColor.Text = "Control Section Color"
        '
        'lblReportTypeColor
        '
        Me.lblReportTypeColor.AutoSize = True
        Me.lblReportTypeColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReportTypeColor.Location = New System.Drawing.Point(48, 99)
        Me.lblReportTypeColor.Name = "lblReportTypeColor"
        Me.lblReportTypeColor.Size = New System.Drawing.Size(119, 16)
        Me.lblReportTypeColor.TabIndex = 223
        Me.lblReportTypeColor.Text = "Report Type Color"
        '
        'lblLogoSectionColor
        '
        Me.lblLogoSectionColor.AutoSize = True
        Me.lblLogoSectionColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLogoSectionColor.Location = New System.Drawing.Point(29, 23)
        Me.lblLogoSectionColor.Name = "lblLogoSectionColor"
        Me.lblLogoSectionColor.Size = New System.Drawing.Size(137, 16)
        Me.lblLogoSectionColor.TabIndex = 222
        Me.lblLogoSectionColor.Text = "Header Section Color"
        '
        'cmbLogoSectionColor
        '
        Me.cmbLogoSectionColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbLogoSectionColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLogoSectionColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cmbLogoSectionColor.FormattingEnabled = True
        Me.cmbLogoSectionColor.Location = New System.Drawing.Point(177, 20)
        Me.cmbLogoSectionColor.Name = "cmbLogoSectionColor"
        Me.cmbLogoSectionColor.Size = New System.Drawing.Size(228, 25)
        Me.cmbLogoSectionColor.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Panel1)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.cmdReset)
        Me.GroupBox2.Controls.Add(Me.txtRecodId)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.cmdClose)
        Me.GroupBox2.Controls.Add(Me.cmbReportType)
        Me.GroupBox2.Controls.Add(Me.cmdUpdate)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtControlDropDwonValue)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.cmbControlType)
        Me.GroupBox2.Controls.Add(Me.pnlDisplay)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtSectionText)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cmbSection)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(9, 225)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox2.Size = New System.Drawing.Size(598, 370)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Report Screen Filters"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.optControlValidation_N)
        Me.Panel1.Controls.Add(Me.optControlValidation_Y)
        Me.Panel1.Location = New System.Drawing.Point(177, 158)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(154, 40)
        Me.Panel1.TabIndex = 254
        '
        'optControlValidation_N
        '
        Me.optControlValidation_N.AutoSize = True
        Me.optControlValidation_N.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optControlValidation_N.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optControlValidation_N.Location = New System.Drawing.Point(58, 9)
        Me.optControlValidation_N.Name = "optControlValidation_N"
        Me.optControlValidation_N.Size = New System.Drawing.Size(44, 20)
        Me.optControlValidation_N.TabIndex = 1
        Me.optControlValidation_N.Tag = "N"
        Me.optControlValidation_N.Text = "No"
        Me.optControlValidation_N.UseVisualStyleBackColor = True
        '
        'optControlValidation_Y
        '
        Me.optControlValidation_Y.AutoSize = True
        Me.optControlValidation_Y.Checked = True
        Me.optControlValidation_Y.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optControlValidation_Y.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optControlValidation_Y.Location = New System.Drawing.Point(8, 9)
        Me.optControlValidation_Y.Name = "optControlValidation_Y"
        Me.optControlValidation_Y.Size = New System.Drawing.Size(50, 20)
        Me.optControlValidation_Y.TabIndex = 0
        Me.optControlValidation_Y.TabStop = True
        Me.optControlValidation_Y.Tag = "Y"
        Me.optControlValidation_Y.Text = "Yes"
        Me.optControlValidation_Y.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(100, 169)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 16)
        Me.Label7.TabIndex = 255
        Me.Label7.Text = "Validation"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRecodId
        '
        Me.txtRecodId.AcceptsReturn = True
        Me.txtRecodId.AcceptsTab = True
        Me.txtRecodId.BackColor = System.Drawing.Color.White
        Me.txtRecodId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRecodId.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtRecodId.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRecodId.Location = New System.Drawing.Point(363, 129)
        Me.txtRecodId.MaxLength = 100
        Me.txtRecodId.Name = "txtRecodId"
        Me.txtRecodId.Size = New System.Drawing.Size(126, 22)
        Me.txtRecodId.TabIndex = 253
        Me.txtRecodId.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Verdana", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(33, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(128, 21)
        Me.Label5.TabIndex = 252
        Me.Label5.Text = "Control Section "
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Verdana", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(51, 23)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(110, 21)
        Me.Label14.TabIndex = 251
        Me.Label14.Text = "Report Type"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbReportType
        '
        Me.cmbReportType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbReportType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReportType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbReportType.FormattingEnabled = True
        Me.cmbReportType.Location = New System.Drawing.Point(177, 22)
        Me.cmbReportType.Name = "cmbReportType"
        Me.cmbReportType.Size = New System.Drawing.Size(338, 24)
        Me.cmbReportType.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(56, 235)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(113, 16)
        Me.Label4.TabIndex = 249
        Me.Label4.Text = "Drop Down Value"
        '
        'txtControlDropDwonValue
        '
        Me.txtControlDropDwonValue.AcceptsReturn = True
        Me.txtControlDropDwonValue.AcceptsTab = True
        Me.txtControlDropDwonValue.BackColor = System.Drawing.Color.White
        Me.txtControlDropDwonValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtControlDropDwonValue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtControlDropDwonValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtControlDropDwonValue.Location = New System.Drawing.Point(177, 235)
        Me.txtControlDropDwonValue.MaxLength = 5000
        Me.txtControlDropDwonValue.Multiline = True
        Me.txtControlDropDwonValue.Name = "txtControlDropDwonValue"
        Me.txtControlDropDwonValue.Size = New System.Drawing.Size(338, 86)
        Me.txtControlDropDwonValue.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(83, 208)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 16)
        Me.Label3.TabIndex = 247
        Me.Label3.Text = "Control Type"
        '
        'cmbControlType
        '
        Me.cmbControlType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbControlType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbControlType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbControlType.FormattingEnabled = True
        Me.cmbControlType.Location = New System.Drawing.Point(177, 205)
        Me.cmbControlType.Name = "cmbControlType"
        Me.cmbControlType.Size = New System.Drawing.Size(338, 24)
        Me.cmbControlType.TabIndex = 3
        '
        'pnlDisplay
        '
        Me.pnlDisplay.Controls.Add(Me.optNo)
        Me.pnlDisplay.Controls.Add(Me.optYes)
        Me.pnlDisplay.Location = New System.Drawing.Point(177, 110)
        Me.pnlDisplay.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.pnlDisplay.Name = "pnlDisplay"
        Me.pnlDisplay.Size = New System.Drawing.Size(154, 40)
        Me.pnlDisplay.TabIndex = 244
        '
        'optNo
        '
        Me.optNo.AutoSize = True
        Me.optNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNo.Location = New System.Drawing.Point(58, 9)
        Me.optNo.Name = "optNo"
        Me.optNo.Size = New System.Drawing.Size(44, 20)
        Me.optNo.TabIndex = 1
        Me.optNo.Tag = "N"
        Me.optNo.Text = "No"
        Me.optNo.UseVisualStyleBackColor = True
        '
        'optYes
        '
        Me.optYes.AutoSize = True
        Me.optYes.Checked = True
        Me.optYes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optYes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optYes.Location = New System.Drawing.Point(8, 9)
        Me.optYes.Name = "optYes"
        Me.optYes.Size = New System.Drawing.Size(50, 20)
        Me.optYes.TabIndex = 0
        Me.optYes.TabStop = True
        Me.optYes.Tag = "Y"
        Me.optYes.Text = "Yes"
        Me.optYes.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(112, 122)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(54, 16)
        Me.Label10.TabIndex = 245
        Me.Label10.Text = "Display"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(51, 82)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 21)
        Me.Label2.TabIndex = 243
        Me.Label2.Text = "Display Text"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSectionText
        '
        Me.txtSectionText.AcceptsReturn = True
        Me.txtSectionText.AcceptsTab = True
        Me.txtSectionText.BackColor = System.Drawing.Color.White
        Me.txtSectionText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSectionText.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSectionText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSectionText.Location = New System.Drawing.Point(177, 82)
        Me.txtSectionText.MaxLength = 100
        Me.txtSectionText.Name = "txtSectionText"
        Me.txtSectionText.Size = New System.Drawing.Size(338, 22)
        Me.txtSectionText.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(116, -82)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Section"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbSection
        '
        Me.cmbSection.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbSection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSection.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSection.FormattingEnabled = True
        Me.cmbSection.Location = New System.Drawing.Point(177, 52)
        Me.cmbSection.Name = "cmbSection"
        Me.cmbSection.Size = New System.Drawing.Size(338, 24)
        Me.cmbSection.TabIndex = 1
        '
        'Report_Screen_Setup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(614, 602)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Report_Screen_Setup"
        Me.Text = "REPORT SCREEN SETUP"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlDisplay.ResumeLayout(False)
        Me.pnlDisplay.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Timer1 As Timer
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents cmdClose As Button
    Friend WithEvents cmdUpdate As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents cmbControlFontDetails As Button
    Friend WithEvents cmdReportTypeFont As Button
    Friend WithEvents cmbControlSectionColor As ComboBox
    Friend WithEvents cmbReportTypeColor As ComboBox
    Friend WithEvents lblControlSectionColor As Label
    Friend WithEvents lblReportTypeColor As Label
    Friend WithEvents lblLogoSectionColor As Label
    Friend WithEvents cmbLogoSectionColor As ComboBox
    Friend WithEvents cmdCompanyFontDetails As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label14 As Label
    Friend WithEvents cmbReportType As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtControlDropDwonValue As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cmbControlType As ComboBox
    Friend WithEvents pnlDisplay As Panel
    Friend WithEvents optNo As RadioButton
    Friend WithEvents optYes As RadioButton
    Friend WithEvents Label10 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtSectionText As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents cmbSection As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cmdReportScreen As Button
    Friend WithEvents txtRecodId As TextBox
    Friend WithEvents cmdReset As Button
    Friend WithEvents cmbSort As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents optControlValidation_N As RadioButton
    Friend WithEvents optControlValidation_Y As RadioButton
    Friend WithEvents Label7 As Label
End Class
