<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTagConfig
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTagConfig))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pnlSettings = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtUpdateSimilarUnit = New System.Windows.Forms.TextBox()
        Me.txtReplaceFontCondition = New System.Windows.Forms.TextBox()
        Me.txtReplaceColorCondition = New System.Windows.Forms.TextBox()
        Me.pnlControlFormat = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtControlFormat = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtControlText = New System.Windows.Forms.TextBox()
        Me.cmbFontColors = New System.Windows.Forms.ComboBox()
        Me.cmdFontDetails = New System.Windows.Forms.Button()
        Me.txtFonts = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtReplaceTextCondition = New System.Windows.Forms.TextBox()
        Me.lblUnit = New System.Windows.Forms.Label()
        Me.cmbUnit = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdReplceText = New System.Windows.Forms.Button()
        Me.cmdDeleteControlTagDetails = New System.Windows.Forms.Button()
        Me.btnFormula = New System.Windows.Forms.Button()
        Me.btnAddMultipleTags = New System.Windows.Forms.Button()
        Me.btnAddMultiTags = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlTagDetails = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.pnlTagValueDetails = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtTagValueSeparator = New System.Windows.Forms.TextBox()
        Me.txtTagValuePosition = New System.Windows.Forms.TextBox()
        Me.pnlDataPosition_Condition = New System.Windows.Forms.Panel()
        Me.txtControlDataPositionValue = New System.Windows.Forms.TextBox()
        Me.cmbCondition = New System.Windows.Forms.ComboBox()
        Me.cmbControlDataPosition = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbTagType = New System.Windows.Forms.ComboBox()
        Me.cmbTag = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbControlVisibility = New System.Windows.Forms.ComboBox()
        Me.cmbResolution = New System.Windows.Forms.ComboBox()
        Me.txtRecordId = New System.Windows.Forms.TextBox()
        Me.lblResolution = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblReportName = New System.Windows.Forms.Label()
        Me.pnlUnit = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cmbControlType = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnlProduct = New System.Windows.Forms.Panel()
        Me.cmbProduct = New System.Windows.Forms.ComboBox()
        Me.lblProduct = New System.Windows.Forms.Label()
        Me.pnlTag_OtherSetting = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.btnCloseMultiTags = New System.Windows.Forms.Button()
        Me.btnSaveMultiTags = New System.Windows.Forms.Button()
        Me.grdTagDisplay = New System.Windows.Forms.DataGridView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.btnDeleteMultiTags = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.cmbTagName = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnlSettings.SuspendLayout()
        Me.pnlControlFormat.SuspendLayout()
        Me.pnlTagDetails.SuspendLayout()
        Me.pnlTagValueDetails.SuspendLayout()
        Me.pnlDataPosition_Condition.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlUnit.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlProduct.SuspendLayout()
        Me.pnlTag_OtherSetting.SuspendLayout()
        Me.Panel7.SuspendLayout()
        CType(Me.grdTagDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlSettings
        '
        Me.pnlSettings.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSettings.Controls.Add(Me.Label9)
        Me.pnlSettings.Controls.Add(Me.txtUpdateSimilarUnit)
        Me.pnlSettings.Controls.Add(Me.txtReplaceFontCondition)
        Me.pnlSettings.Controls.Add(Me.txtReplaceColorCondition)
        Me.pnlSettings.Controls.Add(Me.pnlControlFormat)
        Me.pnlSettings.Controls.Add(Me.Label3)
        Me.pnlSettings.Controls.Add(Me.txtControlText)
        Me.pnlSettings.Controls.Add(Me.cmbFontColors)
        Me.pnlSettings.Controls.Add(Me.cmdFontDetails)
        Me.pnlSettings.Controls.Add(Me.txtFonts)
        Me.pnlSettings.Controls.Add(Me.Label2)
        Me.pnlSettings.Controls.Add(Me.txtReplaceTextCondition)
        Me.pnlSettings.Location = New System.Drawing.Point(9, 149)
        Me.pnlSettings.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlSettings.Name = "pnlSettings"
        Me.pnlSettings.Size = New System.Drawing.Size(721, 199)
        Me.pnlSettings.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(20, 80)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(79, 16)
        Me.Label9.TabIndex = 234
        Me.Label9.Text = "Control Text"
        '
        'txtUpdateSimilarUnit
        '
        Me.txtUpdateSimilarUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUpdateSimilarUnit.Location = New System.Drawing.Point(643, 93)
        Me.txtUpdateSimilarUnit.MaxLength = 1500
        Me.txtUpdateSimilarUnit.Multiline = True
        Me.txtUpdateSimilarUnit.Name = "txtUpdateSimilarUnit"
        Me.txtUpdateSimilarUnit.ReadOnly = True
        Me.txtUpdateSimilarUnit.Size = New System.Drawing.Size(37, 36)
        Me.txtUpdateSimilarUnit.TabIndex = 233
        Me.txtUpdateSimilarUnit.Visible = False
        '
        'txtReplaceFontCondition
        '
        Me.txtReplaceFontCondition.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReplaceFontCondition.Location = New System.Drawing.Point(643, 141)
        Me.txtReplaceFontCondition.MaxLength = 1500
        Me.txtReplaceFontCondition.Multiline = True
        Me.txtReplaceFontCondition.Name = "txtReplaceFontCondition"
        Me.txtReplaceFontCondition.ReadOnly = True
        Me.txtReplaceFontCondition.Size = New System.Drawing.Size(37, 36)
        Me.txtReplaceFontCondition.TabIndex = 232
        Me.txtReplaceFontCondition.Visible = False
        '
        'txtReplaceColorCondition
        '
        Me.txtReplaceColorCondition.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReplaceColorCondition.Location = New System.Drawing.Point(643, 52)
        Me.txtReplaceColorCondition.MaxLength = 1500
        Me.txtReplaceColorCondition.Multiline = True
        Me.txtReplaceColorCondition.Name = "txtReplaceColorCondition"
        Me.txtReplaceColorCondition.ReadOnly = True
        Me.txtReplaceColorCondition.Size = New System.Drawing.Size(37, 36)
        Me.txtReplaceColorCondition.TabIndex = 231
        Me.txtReplaceColorCondition.Visible = False
        '
        'pnlControlFormat
        '
        Me.pnlControlFormat.Controls.Add(Me.Label7)
        Me.pnlControlFormat.Controls.Add(Me.txtControlFormat)
        Me.pnlControlFormat.Location = New System.Drawing.Point(12, 158)
        Me.pnlControlFormat.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlControlFormat.Name = "pnlControlFormat"
        Me.pnlControlFormat.Size = New System.Drawing.Size(468, 32)
        Me.pnlControlFormat.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(18, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 16)
        Me.Label7.TabIndex = 225
        Me.Label7.Text = "Date Format"
        '
        'txtControlFormat
        '
        Me.txtControlFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.txtControlFormat.Location = New System.Drawing.Point(102, 3)
        Me.txtControlFormat.MaxLength = 50
        Me.txtControlFormat.Name = "txtControlFormat"
        Me.txtControlFormat.Size = New System.Drawing.Size(349, 23)
        Me.txtControlFormat.TabIndex = 0
        Me.txtControlFormat.Text = "dd/MM/yyyy HH:mm:ss"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(19, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 16)
        Me.Label3.TabIndex = 229
        Me.Label3.Text = "Control Font"
        '
        'txtControlText
        '
        Me.txtControlText.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.txtControlText.Location = New System.Drawing.Point(114, 80)
        Me.txtControlText.MaxLength = 500
        Me.txtControlText.Multiline = True
        Me.txtControlText.Name = "txtControlText"
        Me.txtControlText.Size = New System.Drawing.Size(299, 68)
        Me.txtControlText.TabIndex = 3
        '
        'cmbFontColors
        '
        Me.cmbFontColors.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbFontColors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFontColors.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cmbFontColors.FormattingEnabled = True
        Me.cmbFontColors.Location = New System.Drawing.Point(114, 46)
        Me.cmbFontColors.Name = "cmbFontColors"
        Me.cmbFontColors.Size = New System.Drawing.Size(349, 25)
        Me.cmbFontColors.TabIndex = 2
        '
        'cmdFontDetails
        '
        Me.cmdFontDetails.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdFontDetails.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdFontDetails.FlatAppearance.BorderSize = 0
        Me.cmdFontDetails.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFontDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFontDetails.ForeColor = System.Drawing.Color.Transparent
        Me.cmdFontDetails.Image = CType(resources.GetObject("cmdFontDetails.Image"), System.Drawing.Image)
        Me.cmdFontDetails.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFontDetails.Location = New System.Drawing.Point(468, 6)
        Me.cmdFontDetails.Name = "cmdFontDetails"
        Me.cmdFontDetails.Size = New System.Drawing.Size(29, 32)
        Me.cmdFontDetails.TabIndex = 1
        Me.cmdFontDetails.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdFontDetails, "SET COMPANY FONT DETAILS")
        Me.cmdFontDetails.UseVisualStyleBackColor = True
        '
        'txtFonts
        '
        Me.txtFonts.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.txtFonts.Location = New System.Drawing.Point(114, 11)
        Me.txtFonts.MaxLength = 4
        Me.txtFonts.Name = "txtFonts"
        Me.txtFonts.ReadOnly = True
        Me.txtFonts.Size = New System.Drawing.Size(349, 23)
        Me.txtFonts.TabIndex = 0
        Me.txtFonts.Text = "Arial, 9.75pt"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(14, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 16)
        Me.Label2.TabIndex = 220
        Me.Label2.Text = "Control Color"
        '
        'txtReplaceTextCondition
        '
        Me.txtReplaceTextCondition.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReplaceTextCondition.Location = New System.Drawing.Point(643, 11)
        Me.txtReplaceTextCondition.MaxLength = 1500
        Me.txtReplaceTextCondition.Multiline = True
        Me.txtReplaceTextCondition.Name = "txtReplaceTextCondition"
        Me.txtReplaceTextCondition.ReadOnly = True
        Me.txtReplaceTextCondition.Size = New System.Drawing.Size(37, 36)
        Me.txtReplaceTextCondition.TabIndex = 206
        Me.txtReplaceTextCondition.Visible = False
        '
        'lblUnit
        '
        Me.lblUnit.AutoSize = True
        Me.lblUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnit.Location = New System.Drawing.Point(10, 6)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(91, 16)
        Me.lblUnit.TabIndex = 228
        Me.lblUnit.Text = "Unit / Sub Unit"
        '
        'cmbUnit
        '
        Me.cmbUnit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbUnit.FormattingEnabled = True
        Me.cmbUnit.Location = New System.Drawing.Point(115, 4)
        Me.cmbUnit.Name = "cmbUnit"
        Me.cmbUnit.Size = New System.Drawing.Size(437, 25)
        Me.cmbUnit.TabIndex = 0
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'cmdReplceText
        '
        Me.cmdReplceText.BackColor = System.Drawing.Color.Transparent
        Me.cmdReplceText.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdReplceText.FlatAppearance.BorderSize = 0
        Me.cmdReplceText.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdReplceText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReplceText.ForeColor = System.Drawing.Color.Black
        Me.cmdReplceText.Image = CType(resources.GetObject("cmdReplceText.Image"), System.Drawing.Image)
        Me.cmdReplceText.Location = New System.Drawing.Point(557, 3)
        Me.cmdReplceText.Name = "cmdReplceText"
        Me.cmdReplceText.Size = New System.Drawing.Size(122, 23)
        Me.cmdReplceText.TabIndex = 1
        Me.cmdReplceText.Text = "Formula"
        Me.cmdReplceText.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdReplceText, "FORMULA FIELD")
        Me.cmdReplceText.UseVisualStyleBackColor = False
        '
        'cmdDeleteControlTagDetails
        '
        Me.cmdDeleteControlTagDetails.BackColor = System.Drawing.Color.Transparent
        Me.cmdDeleteControlTagDetails.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdDeleteControlTagDetails.FlatAppearance.BorderSize = 0
        Me.cmdDeleteControlTagDetails.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDeleteControlTagDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteControlTagDetails.ForeColor = System.Drawing.Color.Black
        Me.cmdDeleteControlTagDetails.Image = CType(resources.GetObject("cmdDeleteControlTagDetails.Image"), System.Drawing.Image)
        Me.cmdDeleteControlTagDetails.Location = New System.Drawing.Point(557, 4)
        Me.cmdDeleteControlTagDetails.Name = "cmdDeleteControlTagDetails"
        Me.cmdDeleteControlTagDetails.Size = New System.Drawing.Size(160, 23)
        Me.cmdDeleteControlTagDetails.TabIndex = 229
        Me.cmdDeleteControlTagDetails.Text = "Delete Details"
        Me.cmdDeleteControlTagDetails.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdDeleteControlTagDetails, "DELETE CONTROL TAG RECORDS")
        Me.cmdDeleteControlTagDetails.UseVisualStyleBackColor = False
        '
        'btnFormula
        '
        Me.btnFormula.BackColor = System.Drawing.Color.Transparent
        Me.btnFormula.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFormula.FlatAppearance.BorderSize = 0
        Me.btnFormula.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFormula.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormula.ForeColor = System.Drawing.Color.Black
        Me.btnFormula.Image = CType(resources.GetObject("btnFormula.Image"), System.Drawing.Image)
        Me.btnFormula.Location = New System.Drawing.Point(557, 3)
        Me.btnFormula.Name = "btnFormula"
        Me.btnFormula.Size = New System.Drawing.Size(122, 23)
        Me.btnFormula.TabIndex = 1
        Me.btnFormula.Text = "Formula"
        Me.btnFormula.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnFormula, "FORMULA FIELD")
        Me.btnFormula.UseVisualStyleBackColor = False
        '
        'btnAddMultipleTags
        '
        Me.btnAddMultipleTags.BackColor = System.Drawing.Color.Transparent
        Me.btnAddMultipleTags.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAddMultipleTags.FlatAppearance.BorderSize = 0
        Me.btnAddMultipleTags.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddMultipleTags.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddMultipleTags.Image = CType(resources.GetObject("btnAddMultipleTags.Image"), System.Drawing.Image)
        Me.btnAddMultipleTags.Location = New System.Drawing.Point(680, 8)
        Me.btnAddMultipleTags.Name = "btnAddMultipleTags"
        Me.btnAddMultipleTags.Size = New System.Drawing.Size(37, 31)
        Me.btnAddMultipleTags.TabIndex = 233
        Me.ToolTip1.SetToolTip(Me.btnAddMultipleTags, "Add Other Tags")
        Me.btnAddMultipleTags.UseVisualStyleBackColor = False
        '
        'btnAddMultiTags
        '
        Me.btnAddMultiTags.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnAddMultiTags.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAddMultiTags.FlatAppearance.BorderSize = 0
        Me.btnAddMultiTags.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddMultiTags.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddMultiTags.Image = CType(resources.GetObject("btnAddMultiTags.Image"), System.Drawing.Image)
        Me.btnAddMultiTags.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddMultiTags.Location = New System.Drawing.Point(4, 4)
        Me.btnAddMultiTags.Name = "btnAddMultiTags"
        Me.btnAddMultiTags.Size = New System.Drawing.Size(80, 29)
        Me.btnAddMultiTags.TabIndex = 258
        Me.btnAddMultiTags.Text = "Add"
        Me.btnAddMultiTags.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnAddMultiTags, "CLICK HERE TO ADD SELECTED TAG")
        Me.btnAddMultiTags.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        '
        'pnlTagDetails
        '
        Me.pnlTagDetails.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTagDetails.Controls.Add(Me.btnAddMultipleTags)
        Me.pnlTagDetails.Controls.Add(Me.Button1)
        Me.pnlTagDetails.Controls.Add(Me.pnlTagValueDetails)
        Me.pnlTagDetails.Controls.Add(Me.pnlDataPosition_Condition)
        Me.pnlTagDetails.Controls.Add(Me.cmbControlDataPosition)
        Me.pnlTagDetails.Controls.Add(Me.Label8)
        Me.pnlTagDetails.Controls.Add(Me.Label1)
        Me.pnlTagDetails.Controls.Add(Me.cmbTagType)
        Me.pnlTagDetails.Controls.Add(Me.cmbTag)
        Me.pnlTagDetails.Controls.Add(Me.Label4)
        Me.pnlTagDetails.Controls.Add(Me.Label6)
        Me.pnlTagDetails.Controls.Add(Me.cmbControlVisibility)
        Me.pnlTagDetails.Controls.Add(Me.cmbResolution)
        Me.pnlTagDetails.Controls.Add(Me.txtRecordId)
        Me.pnlTagDetails.Controls.Add(Me.lblResolution)
        Me.pnlTagDetails.Location = New System.Drawing.Point(9, 355)
        Me.pnlTagDetails.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlTagDetails.Name = "pnlTagDetails"
        Me.pnlTagDetails.Size = New System.Drawing.Size(721, 182)
        Me.pnlTagDetails.TabIndex = 3
        '
        'Button1
        '
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(261, 98)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 23)
        Me.Button1.TabIndex = 220
        Me.Button1.UseVisualStyleBackColor = True
        '
        'pnlTagValueDetails
        '
        Me.pnlTagValueDetails.Controls.Add(Me.Label11)
        Me.pnlTagValueDetails.Controls.Add(Me.Label10)
        Me.pnlTagValueDetails.Controls.Add(Me.txtTagValueSeparator)
        Me.pnlTagValueDetails.Controls.Add(Me.txtTagValuePosition)
        Me.pnlTagValueDetails.Location = New System.Drawing.Point(217, 40)
        Me.pnlTagValueDetails.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlTagValueDetails.Name = "pnlTagValueDetails"
        Me.pnlTagValueDetails.Size = New System.Drawing.Size(275, 32)
        Me.pnlTagValueDetails.TabIndex = 232
        Me.pnlTagValueDetails.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(143, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(98, 17)
        Me.Label11.TabIndex = 243
        Me.Label11.Text = "Value Position"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(2, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(111, 17)
        Me.Label10.TabIndex = 242
        Me.Label10.Text = "Value Separator"
        '
        'txtTagValueSeparator
        '
        Me.txtTagValueSeparator.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.txtTagValueSeparator.Location = New System.Drawing.Point(115, 4)
        Me.txtTagValueSeparator.MaxLength = 4
        Me.txtTagValueSeparator.Name = "txtTagValueSeparator"
        Me.txtTagValueSeparator.Size = New System.Drawing.Size(24, 23)
        Me.txtTagValueSeparator.TabIndex = 241
        Me.txtTagValueSeparator.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTagValuePosition
        '
        Me.txtTagValuePosition.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtTagValuePosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTagValuePosition.Location = New System.Drawing.Point(243, 4)
        Me.txtTagValuePosition.Multiline = True
        Me.txtTagValuePosition.Name = "txtTagValuePosition"
        Me.txtTagValuePosition.Size = New System.Drawing.Size(24, 23)
        Me.txtTagValuePosition.TabIndex = 240
        Me.txtTagValuePosition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pnlDataPosition_Condition
        '
        Me.pnlDataPosition_Condition.Controls.Add(Me.txtControlDataPositionValue)
        Me.pnlDataPosition_Condition.Controls.Add(Me.cmbCondition)
        Me.pnlDataPosition_Condition.Location = New System.Drawing.Point(382, 124)
        Me.pnlDataPosition_Condition.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlDataPosition_Condition.Name = "pnlDataPosition_Condition"
        Me.pnlDataPosition_Condition.Size = New System.Drawing.Size(296, 51)
        Me.pnlDataPosition_Condition.TabIndex = 231
        Me.pnlDataPosition_Condition.Visible = False
        '
        'txtControlDataPositionValue
        '
        Me.txtControlDataPositionValue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtControlDataPositionValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtControlDataPositionValue.Location = New System.Drawing.Point(92, 7)
        Me.txtControlDataPositionValue.Multiline = True
        Me.txtControlDataPositionValue.Name = "txtControlDataPositionValue"
        Me.txtControlDataPositionValue.Size = New System.Drawing.Size(189, 33)
        Me.txtControlDataPositionValue.TabIndex = 240
        '
        'cmbCondition
        '
        Me.cmbCondition.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbCondition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCondition.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCondition.FormattingEnabled = True
        Me.cmbCondition.Items.AddRange(New Object() {"=", "<>", ">", "<", "%like", "like%", "%like%", "%not like", "not like%", "%not like%"})
        Me.cmbCondition.Location = New System.Drawing.Point(8, 15)
        Me.cmbCondition.Name = "cmbCondition"
        Me.cmbCondition.Size = New System.Drawing.Size(80, 24)
        Me.cmbCondition.TabIndex = 239
        '
        'cmbControlDataPosition
        '
        Me.cmbControlDataPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbControlDataPosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbControlDataPosition.FormattingEnabled = True
        Me.cmbControlDataPosition.Items.AddRange(New Object() {"Current Value", "First Value", "Last Value", "Difference"})
        Me.cmbControlDataPosition.Location = New System.Drawing.Point(114, 138)
        Me.cmbControlDataPosition.Name = "cmbControlDataPosition"
        Me.cmbControlDataPosition.Size = New System.Drawing.Size(263, 25)
        Me.cmbControlDataPosition.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(13, 138)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(94, 25)
        Me.Label8.TabIndex = 230
        Me.Label8.Text = "Data Value Position"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(38, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 17)
        Me.Label1.TabIndex = 228
        Me.Label1.Text = "Tag Type"
        '
        'cmbTagType
        '
        Me.cmbTagType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTagType.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTagType.FormattingEnabled = True
        Me.cmbTagType.Items.AddRange(New Object() {"Numeric", "String"})
        Me.cmbTagType.Location = New System.Drawing.Point(114, 43)
        Me.cmbTagType.Name = "cmbTagType"
        Me.cmbTagType.Size = New System.Drawing.Size(96, 25)
        Me.cmbTagType.TabIndex = 1
        '
        'cmbTag
        '
        Me.cmbTag.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbTag.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbTag.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbTag.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTag.FormattingEnabled = True
        Me.cmbTag.Location = New System.Drawing.Point(114, 11)
        Me.cmbTag.Name = "cmbTag"
        Me.cmbTag.Size = New System.Drawing.Size(566, 25)
        Me.cmbTag.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(34, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 16)
        Me.Label4.TabIndex = 226
        Me.Label4.Text = "Tag Name"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(58, 79)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 17)
        Me.Label6.TabIndex = 224
        Me.Label6.Text = "Visible"
        '
        'cmbControlVisibility
        '
        Me.cmbControlVisibility.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbControlVisibility.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbControlVisibility.FormattingEnabled = True
        Me.cmbControlVisibility.Items.AddRange(New Object() {"No", "Yes"})
        Me.cmbControlVisibility.Location = New System.Drawing.Point(114, 75)
        Me.cmbControlVisibility.Name = "cmbControlVisibility"
        Me.cmbControlVisibility.Size = New System.Drawing.Size(96, 25)
        Me.cmbControlVisibility.TabIndex = 2
        '
        'cmbResolution
        '
        Me.cmbResolution.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbResolution.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbResolution.FormattingEnabled = True
        Me.cmbResolution.Location = New System.Drawing.Point(114, 106)
        Me.cmbResolution.Name = "cmbResolution"
        Me.cmbResolution.Size = New System.Drawing.Size(96, 25)
        Me.cmbResolution.TabIndex = 3
        '
        'txtRecordId
        '
        Me.txtRecordId.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.txtRecordId.Location = New System.Drawing.Point(301, 112)
        Me.txtRecordId.MaxLength = 4
        Me.txtRecordId.Name = "txtRecordId"
        Me.txtRecordId.Size = New System.Drawing.Size(76, 23)
        Me.txtRecordId.TabIndex = 221
        Me.txtRecordId.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRecordId.Visible = False
        '
        'lblResolution
        '
        Me.lblResolution.AutoSize = True
        Me.lblResolution.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.lblResolution.ForeColor = System.Drawing.Color.Black
        Me.lblResolution.Location = New System.Drawing.Point(32, 110)
        Me.lblResolution.Name = "lblResolution"
        Me.lblResolution.Size = New System.Drawing.Size(75, 17)
        Me.lblResolution.TabIndex = 222
        Me.lblResolution.Text = "Resolution"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cmdClose)
        Me.Panel2.Controls.Add(Me.cmdSave)
        Me.Panel2.Location = New System.Drawing.Point(9, 545)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(720, 52)
        Me.Panel2.TabIndex = 4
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
        Me.cmdClose.Location = New System.Drawing.Point(302, 6)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(80, 40)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.Transparent
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSave.FlatAppearance.BorderSize = 0
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmdSave.ForeColor = System.Drawing.Color.Black
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(181, 6)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(98, 40)
        Me.cmdSave.TabIndex = 0
        Me.cmdSave.Text = "&Update"
        Me.cmdSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Highlight
        Me.Panel1.Controls.Add(Me.lblReportName)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(742, 29)
        Me.Panel1.TabIndex = 220
        '
        'lblReportName
        '
        Me.lblReportName.BackColor = System.Drawing.Color.Transparent
        Me.lblReportName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblReportName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReportName.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblReportName.Location = New System.Drawing.Point(0, 0)
        Me.lblReportName.Name = "lblReportName"
        Me.lblReportName.Size = New System.Drawing.Size(742, 29)
        Me.lblReportName.TabIndex = 229
        Me.lblReportName.Text = "Report Name"
        Me.lblReportName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlUnit
        '
        Me.pnlUnit.Controls.Add(Me.cmdDeleteControlTagDetails)
        Me.pnlUnit.Controls.Add(Me.cmbUnit)
        Me.pnlUnit.Controls.Add(Me.lblUnit)
        Me.pnlUnit.Location = New System.Drawing.Point(9, 72)
        Me.pnlUnit.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlUnit.Name = "pnlUnit"
        Me.pnlUnit.Size = New System.Drawing.Size(720, 30)
        Me.pnlUnit.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.cmbControlType)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.cmdReplceText)
        Me.Panel3.Location = New System.Drawing.Point(9, 34)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(720, 30)
        Me.Panel3.TabIndex = 0
        '
        'cmbControlType
        '
        Me.cmbControlType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbControlType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbControlType.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbControlType.FormattingEnabled = True
        Me.cmbControlType.Location = New System.Drawing.Point(115, 3)
        Me.cmbControlType.Name = "cmbControlType"
        Me.cmbControlType.Size = New System.Drawing.Size(437, 25)
        Me.cmbControlType.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(20, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(85, 16)
        Me.Label5.TabIndex = 228
        Me.Label5.Text = "Control Type"
        '
        'pnlProduct
        '
        Me.pnlProduct.Controls.Add(Me.cmbProduct)
        Me.pnlProduct.Controls.Add(Me.lblProduct)
        Me.pnlProduct.Location = New System.Drawing.Point(9, 110)
        Me.pnlProduct.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlProduct.Name = "pnlProduct"
        Me.pnlProduct.Size = New System.Drawing.Size(720, 30)
        Me.pnlProduct.TabIndex = 221
        '
        'cmbProduct
        '
        Me.cmbProduct.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbProduct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbProduct.FormattingEnabled = True
        Me.cmbProduct.Location = New System.Drawing.Point(115, 4)
        Me.cmbProduct.Name = "cmbProduct"
        Me.cmbProduct.Size = New System.Drawing.Size(437, 25)
        Me.cmbProduct.TabIndex = 0
        '
        'lblProduct
        '
        Me.lblProduct.AutoSize = True
        Me.lblProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProduct.Location = New System.Drawing.Point(48, 6)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(54, 16)
        Me.lblProduct.TabIndex = 228
        Me.lblProduct.Text = "Product"
        '
        'pnlTag_OtherSetting
        '
        Me.pnlTag_OtherSetting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTag_OtherSetting.Controls.Add(Me.Panel7)
        Me.pnlTag_OtherSetting.Controls.Add(Me.grdTagDisplay)
        Me.pnlTag_OtherSetting.Controls.Add(Me.GroupBox2)
        Me.pnlTag_OtherSetting.Controls.Add(Me.Panel6)
        Me.pnlTag_OtherSetting.Controls.Add(Me.GroupBox1)
        Me.pnlTag_OtherSetting.Controls.Add(Me.Panel5)
        Me.pnlTag_OtherSetting.Location = New System.Drawing.Point(9, 68)
        Me.pnlTag_OtherSetting.Name = "pnlTag_OtherSetting"
        Me.pnlTag_OtherSetting.Size = New System.Drawing.Size(721, 532)
        Me.pnlTag_OtherSetting.TabIndex = 235
        Me.pnlTag_OtherSetting.Visible = False
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.btnCloseMultiTags)
        Me.Panel7.Controls.Add(Me.btnSaveMultiTags)
        Me.Panel7.Location = New System.Drawing.Point(5, 471)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(709, 52)
        Me.Panel7.TabIndex = 228
        '
        'btnCloseMultiTags
        '
        Me.btnCloseMultiTags.BackColor = System.Drawing.Color.Transparent
        Me.btnCloseMultiTags.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCloseMultiTags.FlatAppearance.BorderSize = 0
        Me.btnCloseMultiTags.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseMultiTags.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseMultiTags.ForeColor = System.Drawing.Color.Black
        Me.btnCloseMultiTags.Image = CType(resources.GetObject("btnCloseMultiTags.Image"), System.Drawing.Image)
        Me.btnCloseMultiTags.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCloseMultiTags.Location = New System.Drawing.Point(361, 6)
        Me.btnCloseMultiTags.Name = "btnCloseMultiTags"
        Me.btnCloseMultiTags.Size = New System.Drawing.Size(98, 40)
        Me.btnCloseMultiTags.TabIndex = 1
        Me.btnCloseMultiTags.Text = "&Close"
        Me.btnCloseMultiTags.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCloseMultiTags.UseVisualStyleBackColor = False
        '
        'btnSaveMultiTags
        '
        Me.btnSaveMultiTags.BackColor = System.Drawing.Color.Transparent
        Me.btnSaveMultiTags.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSaveMultiTags.FlatAppearance.BorderSize = 0
        Me.btnSaveMultiTags.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveMultiTags.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnSaveMultiTags.ForeColor = System.Drawing.Color.Black
        Me.btnSaveMultiTags.Image = CType(resources.GetObject("btnSaveMultiTags.Image"), System.Drawing.Image)
        Me.btnSaveMultiTags.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveMultiTags.Location = New System.Drawing.Point(240, 6)
        Me.btnSaveMultiTags.Name = "btnSaveMultiTags"
        Me.btnSaveMultiTags.Size = New System.Drawing.Size(98, 40)
        Me.btnSaveMultiTags.TabIndex = 0
        Me.btnSaveMultiTags.Text = "&Save"
        Me.btnSaveMultiTags.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveMultiTags.UseVisualStyleBackColor = False
        '
        'grdTagDisplay
        '
        Me.grdTagDisplay.AllowUserToAddRows = False
        Me.grdTagDisplay.AllowUserToDeleteRows = False
        Me.grdTagDisplay.AllowUserToResizeColumns = False
        Me.grdTagDisplay.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdTagDisplay.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdTagDisplay.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdTagDisplay.Location = New System.Drawing.Point(14, 121)
        Me.grdTagDisplay.Name = "grdTagDisplay"
        Me.grdTagDisplay.ReadOnly = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdTagDisplay.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdTagDisplay.RowHeadersVisible = False
        Me.grdTagDisplay.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdTagDisplay.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdTagDisplay.Size = New System.Drawing.Size(690, 335)
        Me.grdTagDisplay.TabIndex = 226
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(8, 106)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(702, 358)
        Me.GroupBox2.TabIndex = 227
        Me.GroupBox2.TabStop = False
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.btnAddMultiTags)
        Me.Panel6.Controls.Add(Me.btnDeleteMultiTags)
        Me.Panel6.Location = New System.Drawing.Point(9, 62)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(188, 37)
        Me.Panel6.TabIndex = 224
        '
        'btnDeleteMultiTags
        '
        Me.btnDeleteMultiTags.BackColor = System.Drawing.Color.Transparent
        Me.btnDeleteMultiTags.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDeleteMultiTags.FlatAppearance.BorderSize = 0
        Me.btnDeleteMultiTags.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDeleteMultiTags.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeleteMultiTags.ForeColor = System.Drawing.Color.Black
        Me.btnDeleteMultiTags.Image = CType(resources.GetObject("btnDeleteMultiTags.Image"), System.Drawing.Image)
        Me.btnDeleteMultiTags.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteMultiTags.Location = New System.Drawing.Point(87, 4)
        Me.btnDeleteMultiTags.Name = "btnDeleteMultiTags"
        Me.btnDeleteMultiTags.Size = New System.Drawing.Size(90, 29)
        Me.btnDeleteMultiTags.TabIndex = 1
        Me.btnDeleteMultiTags.Text = "&Delete"
        Me.btnDeleteMultiTags.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDeleteMultiTags.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(3, 53)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(199, 50)
        Me.GroupBox1.TabIndex = 225
        Me.GroupBox1.TabStop = False
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.cmbTagName)
        Me.Panel5.Controls.Add(Me.Label12)
        Me.Panel5.Controls.Add(Me.btnFormula)
        Me.Panel5.Location = New System.Drawing.Point(-1, 19)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(720, 30)
        Me.Panel5.TabIndex = 1
        '
        'cmbTagName
        '
        Me.cmbTagName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbTagName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbTagName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbTagName.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTagName.FormattingEnabled = True
        Me.cmbTagName.Location = New System.Drawing.Point(115, 3)
        Me.cmbTagName.Name = "cmbTagName"
        Me.cmbTagName.Size = New System.Drawing.Size(437, 25)
        Me.cmbTagName.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(20, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(73, 16)
        Me.Label12.TabIndex = 228
        Me.Label12.Text = "Tag Name"
        '
        'ucTagConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.pnlTag_OtherSetting)
        Me.Controls.Add(Me.pnlProduct)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.pnlUnit)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnlTagDetails)
        Me.Controls.Add(Me.pnlSettings)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "ucTagConfig"
        Me.Size = New System.Drawing.Size(742, 605)
        Me.pnlSettings.ResumeLayout(False)
        Me.pnlSettings.PerformLayout()
        Me.pnlControlFormat.ResumeLayout(False)
        Me.pnlControlFormat.PerformLayout()
        Me.pnlTagDetails.ResumeLayout(False)
        Me.pnlTagDetails.PerformLayout()
        Me.pnlTagValueDetails.ResumeLayout(False)
        Me.pnlTagValueDetails.PerformLayout()
        Me.pnlDataPosition_Condition.ResumeLayout(False)
        Me.pnlDataPosition_Condition.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.pnlUnit.ResumeLayout(False)
        Me.pnlUnit.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.pnlProduct.ResumeLayout(False)
        Me.pnlProduct.PerformLayout()
        Me.pnlTag_OtherSetting.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        CType(Me.grdTagDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlSettings As System.Windows.Forms.Panel
    Friend WithEvents cmdReplceText As System.Windows.Forms.Button
    Friend WithEvents txtReplaceTextCondition As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFonts As System.Windows.Forms.TextBox
    Friend WithEvents cmdFontDetails As System.Windows.Forms.Button
    Friend WithEvents cmbFontColors As System.Windows.Forms.ComboBox
    Friend WithEvents cmbUnit As System.Windows.Forms.ComboBox
    Friend WithEvents txtControlText As System.Windows.Forms.TextBox
    Friend WithEvents pnlTagDetails As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbTagType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTag As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbControlVisibility As System.Windows.Forms.ComboBox
    Friend WithEvents cmbResolution As System.Windows.Forms.ComboBox
    Friend WithEvents txtRecordId As System.Windows.Forms.TextBox
    Friend WithEvents lblResolution As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblUnit As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlUnit As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents cmbControlType As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlControlFormat As System.Windows.Forms.Panel
    Friend WithEvents txtControlFormat As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtReplaceFontCondition As System.Windows.Forms.TextBox
    Friend WithEvents txtReplaceColorCondition As System.Windows.Forms.TextBox
    Friend WithEvents txtUpdateSimilarUnit As System.Windows.Forms.TextBox
    Friend WithEvents cmbControlDataPosition As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents pnlDataPosition_Condition As System.Windows.Forms.Panel
    Friend WithEvents txtControlDataPositionValue As System.Windows.Forms.TextBox
    Friend WithEvents cmbCondition As System.Windows.Forms.ComboBox
    Friend WithEvents cmdDeleteControlTagDetails As System.Windows.Forms.Button
    Friend WithEvents pnlProduct As System.Windows.Forms.Panel
    Friend WithEvents cmbProduct As System.Windows.Forms.ComboBox
    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents pnlTagValueDetails As System.Windows.Forms.Panel
    Friend WithEvents txtTagValuePosition As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtTagValueSeparator As System.Windows.Forms.TextBox
    Friend WithEvents btnAddMultipleTags As System.Windows.Forms.Button
    Friend WithEvents lblReportName As System.Windows.Forms.Label
    Friend WithEvents pnlTag_OtherSetting As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents cmbTagName As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnFormula As System.Windows.Forms.Button
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents btnDeleteMultiTags As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grdTagDisplay As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents btnCloseMultiTags As System.Windows.Forms.Button
    Friend WithEvents btnSaveMultiTags As System.Windows.Forms.Button
    Friend WithEvents btnAddMultiTags As System.Windows.Forms.Button
End Class
