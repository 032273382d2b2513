<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Formula_Form
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Formula_Form))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdAddFormula = New System.Windows.Forms.Button()
        Me.cmdClearFonts = New System.Windows.Forms.Button()
        Me.cmdColorClear = New System.Windows.Forms.Button()
        Me.cmdClearRecords = New System.Windows.Forms.Button()
        Me.chkUpdateSimilarUnit = New System.Windows.Forms.CheckBox()
        Me.cmdPopulateTags = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtFonts = New System.Windows.Forms.TextBox()
        Me.cmdFontDetails = New System.Windows.Forms.Button()
        Me.grpText = New System.Windows.Forms.GroupBox()
        Me.txtNewTagValue = New System.Windows.Forms.TextBox()
        Me.pnlCondition = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTagValue = New System.Windows.Forms.TextBox()
        Me.cmbField = New System.Windows.Forms.ComboBox()
        Me.cmbCondition = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.grdReplaceCondition = New System.Windows.Forms.DataGridView()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmbFontColors = New System.Windows.Forms.ComboBox()
        Me.txtRowIndex = New System.Windows.Forms.TextBox()
        Me.pnlTagDetails = New System.Windows.Forms.Panel()
        Me.cmdTagPanelClose = New System.Windows.Forms.Button()
        Me.cmbTagSelection = New System.Windows.Forms.Button()
        Me.cmbTag = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.grpText.SuspendLayout()
        Me.pnlCondition.SuspendLayout()
        CType(Me.grdReplaceCondition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.pnlTagDetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        '
        'ToolTip1
        '
        '
        'cmdAddFormula
        '
        Me.cmdAddFormula.BackColor = System.Drawing.Color.Transparent
        Me.cmdAddFormula.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdAddFormula.FlatAppearance.BorderSize = 0
        Me.cmdAddFormula.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAddFormula.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddFormula.ForeColor = System.Drawing.Color.Black
        Me.cmdAddFormula.Image = CType(resources.GetObject("cmdAddFormula.Image"), System.Drawing.Image)
        Me.cmdAddFormula.Location = New System.Drawing.Point(885, 11)
        Me.cmdAddFormula.Name = "cmdAddFormula"
        Me.cmdAddFormula.Size = New System.Drawing.Size(29, 39)
        Me.cmdAddFormula.TabIndex = 247
        Me.cmdAddFormula.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdAddFormula, "ADD FORMULA")
        Me.cmdAddFormula.UseVisualStyleBackColor = False
        '
        'cmdClearFonts
        '
        Me.cmdClearFonts.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdClearFonts.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdClearFonts.FlatAppearance.BorderSize = 0
        Me.cmdClearFonts.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClearFonts.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClearFonts.ForeColor = System.Drawing.Color.Transparent
        Me.cmdClearFonts.Image = CType(resources.GetObject("cmdClearFonts.Image"), System.Drawing.Image)
        Me.cmdClearFonts.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClearFonts.Location = New System.Drawing.Point(294, 20)
        Me.cmdClearFonts.Name = "cmdClearFonts"
        Me.cmdClearFonts.Size = New System.Drawing.Size(29, 32)
        Me.cmdClearFonts.TabIndex = 235
        Me.cmdClearFonts.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdClearFonts, "CLEAR FONTS")
        Me.cmdClearFonts.UseVisualStyleBackColor = True
        '
        'cmdColorClear
        '
        Me.cmdColorClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdColorClear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdColorClear.FlatAppearance.BorderSize = 0
        Me.cmdColorClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdColorClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdColorClear.ForeColor = System.Drawing.Color.Transparent
        Me.cmdColorClear.Image = CType(resources.GetObject("cmdColorClear.Image"), System.Drawing.Image)
        Me.cmdColorClear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdColorClear.Location = New System.Drawing.Point(240, 20)
        Me.cmdColorClear.Name = "cmdColorClear"
        Me.cmdColorClear.Size = New System.Drawing.Size(29, 32)
        Me.cmdColorClear.TabIndex = 236
        Me.cmdColorClear.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdColorClear, "CLEAR COLOR")
        Me.cmdColorClear.UseVisualStyleBackColor = True
        '
        'cmdClearRecords
        '
        Me.cmdClearRecords.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdClearRecords.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdClearRecords.FlatAppearance.BorderSize = 0
        Me.cmdClearRecords.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClearRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClearRecords.ForeColor = System.Drawing.Color.Transparent
        Me.cmdClearRecords.Image = CType(resources.GetObject("cmdClearRecords.Image"), System.Drawing.Image)
        Me.cmdClearRecords.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClearRecords.Location = New System.Drawing.Point(920, 15)
        Me.cmdClearRecords.Name = "cmdClearRecords"
        Me.cmdClearRecords.Size = New System.Drawing.Size(29, 32)
        Me.cmdClearRecords.TabIndex = 249
        Me.cmdClearRecords.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdClearRecords, "CLEAR CONTROLS")
        Me.cmdClearRecords.UseVisualStyleBackColor = True
        '
        'chkUpdateSimilarUnit
        '
        Me.chkUpdateSimilarUnit.AutoSize = True
        Me.chkUpdateSimilarUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUpdateSimilarUnit.Location = New System.Drawing.Point(199, 379)
        Me.chkUpdateSimilarUnit.Margin = New System.Windows.Forms.Padding(2)
        Me.chkUpdateSimilarUnit.Name = "chkUpdateSimilarUnit"
        Me.chkUpdateSimilarUnit.Size = New System.Drawing.Size(195, 21)
        Me.chkUpdateSimilarUnit.TabIndex = 250
        Me.chkUpdateSimilarUnit.Text = "Update All Similar Records"
        Me.ToolTip1.SetToolTip(Me.chkUpdateSimilarUnit, "UPDATE FORMULAS TO ALL SIMILAR  TAGS / CONDITION")
        Me.chkUpdateSimilarUnit.UseVisualStyleBackColor = True
        '
        'cmdPopulateTags
        '
        Me.cmdPopulateTags.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdPopulateTags.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPopulateTags.FlatAppearance.BorderSize = 0
        Me.cmdPopulateTags.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPopulateTags.Image = CType(resources.GetObject("cmdPopulateTags.Image"), System.Drawing.Image)
        Me.cmdPopulateTags.Location = New System.Drawing.Point(766, 6)
        Me.cmdPopulateTags.Name = "cmdPopulateTags"
        Me.cmdPopulateTags.Size = New System.Drawing.Size(34, 31)
        Me.cmdPopulateTags.TabIndex = 240
        Me.ToolTip1.SetToolTip(Me.cmdPopulateTags, "CLICK HERE TO FETCH TAGS")
        Me.cmdPopulateTags.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdClearFonts)
        Me.GroupBox2.Controls.Add(Me.txtFonts)
        Me.GroupBox2.Controls.Add(Me.cmdFontDetails)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox2.Location = New System.Drawing.Point(338, 59)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Size = New System.Drawing.Size(330, 65)
        Me.GroupBox2.TabIndex = 245
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "TEXT FONT"
        '
        'txtFonts
        '
        Me.txtFonts.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.txtFonts.Location = New System.Drawing.Point(5, 24)
        Me.txtFonts.MaxLength = 4
        Me.txtFonts.Name = "txtFonts"
        Me.txtFonts.ReadOnly = True
        Me.txtFonts.Size = New System.Drawing.Size(253, 23)
        Me.txtFonts.TabIndex = 233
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
        Me.cmdFontDetails.Location = New System.Drawing.Point(261, 20)
        Me.cmdFontDetails.Name = "cmdFontDetails"
        Me.cmdFontDetails.Size = New System.Drawing.Size(29, 32)
        Me.cmdFontDetails.TabIndex = 234
        Me.cmdFontDetails.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdFontDetails.UseVisualStyleBackColor = True
        '
        'grpText
        '
        Me.grpText.Controls.Add(Me.txtNewTagValue)
        Me.grpText.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpText.ForeColor = System.Drawing.Color.Blue
        Me.grpText.Location = New System.Drawing.Point(10, 59)
        Me.grpText.Margin = New System.Windows.Forms.Padding(2)
        Me.grpText.Name = "grpText"
        Me.grpText.Padding = New System.Windows.Forms.Padding(2)
        Me.grpText.Size = New System.Drawing.Size(321, 65)
        Me.grpText.TabIndex = 244
        Me.grpText.TabStop = False
        Me.grpText.Text = "TEXT"
        '
        'txtNewTagValue
        '
        Me.txtNewTagValue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtNewTagValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewTagValue.Location = New System.Drawing.Point(5, 21)
        Me.txtNewTagValue.Multiline = True
        Me.txtNewTagValue.Name = "txtNewTagValue"
        Me.txtNewTagValue.Size = New System.Drawing.Size(312, 33)
        Me.txtNewTagValue.TabIndex = 239
        '
        'pnlCondition
        '
        Me.pnlCondition.Controls.Add(Me.cmdPopulateTags)
        Me.pnlCondition.Controls.Add(Me.Label1)
        Me.pnlCondition.Controls.Add(Me.txtTagValue)
        Me.pnlCondition.Controls.Add(Me.cmbField)
        Me.pnlCondition.Controls.Add(Me.cmbCondition)
        Me.pnlCondition.Controls.Add(Me.Label3)
        Me.pnlCondition.Location = New System.Drawing.Point(8, 6)
        Me.pnlCondition.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlCondition.Name = "pnlCondition"
        Me.pnlCondition.Size = New System.Drawing.Size(872, 49)
        Me.pnlCondition.TabIndex = 243
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(820, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 17)
        Me.Label1.TabIndex = 239
        Me.Label1.Text = "THEN"
        '
        'txtTagValue
        '
        Me.txtTagValue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtTagValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTagValue.Location = New System.Drawing.Point(332, 5)
        Me.txtTagValue.Multiline = True
        Me.txtTagValue.Name = "txtTagValue"
        Me.txtTagValue.Size = New System.Drawing.Size(429, 33)
        Me.txtTagValue.TabIndex = 238
        '
        'cmbField
        '
        Me.cmbField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbField.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbField.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbField.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbField.FormattingEnabled = True
        Me.cmbField.Items.AddRange(New Object() {"Select Field", "Category", "Id"})
        Me.cmbField.Location = New System.Drawing.Point(36, 13)
        Me.cmbField.Name = "cmbField"
        Me.cmbField.Size = New System.Drawing.Size(206, 24)
        Me.cmbField.TabIndex = 18
        '
        'cmbCondition
        '
        Me.cmbCondition.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbCondition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCondition.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCondition.FormattingEnabled = True
        Me.cmbCondition.Items.AddRange(New Object() {"=", "<>", ">", "<", "%like", "like%", "%like%", "%not like", "not like%", "%not like%"})
        Me.cmbCondition.Location = New System.Drawing.Point(248, 13)
        Me.cmbCondition.Name = "cmbCondition"
        Me.cmbCondition.Size = New System.Drawing.Size(80, 24)
        Me.cmbCondition.TabIndex = 19
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(9, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 17)
        Me.Label3.TabIndex = 230
        Me.Label3.Text = "IF"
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
        Me.cmdClose.Location = New System.Drawing.Point(494, 368)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(86, 40)
        Me.cmdClose.TabIndex = 242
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
        Me.cmdSave.Location = New System.Drawing.Point(400, 368)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(86, 40)
        Me.cmdSave.TabIndex = 241
        Me.cmdSave.Text = "&Ok"
        Me.cmdSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'grdReplaceCondition
        '
        Me.grdReplaceCondition.AllowDrop = True
        Me.grdReplaceCondition.AllowUserToAddRows = False
        Me.grdReplaceCondition.AllowUserToOrderColumns = True
        Me.grdReplaceCondition.AllowUserToResizeColumns = False
        Me.grdReplaceCondition.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdReplaceCondition.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdReplaceCondition.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdReplaceCondition.ColumnHeadersHeight = 25
        Me.grdReplaceCondition.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdReplaceCondition.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdReplaceCondition.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdReplaceCondition.Location = New System.Drawing.Point(10, 143)
        Me.grdReplaceCondition.Name = "grdReplaceCondition"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdReplaceCondition.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdReplaceCondition.RowHeadersWidth = 45
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdReplaceCondition.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.grdReplaceCondition.RowTemplate.Height = 50
        Me.grdReplaceCondition.RowTemplate.ReadOnly = True
        Me.grdReplaceCondition.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdReplaceCondition.Size = New System.Drawing.Size(944, 217)
        Me.grdReplaceCondition.TabIndex = 240
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmdColorClear)
        Me.GroupBox3.Controls.Add(Me.cmbFontColors)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox3.Location = New System.Drawing.Point(680, 59)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox3.Size = New System.Drawing.Size(286, 65)
        Me.GroupBox3.TabIndex = 246
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "TEXT COLOR"
        '
        'cmbFontColors
        '
        Me.cmbFontColors.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbFontColors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFontColors.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cmbFontColors.FormattingEnabled = True
        Me.cmbFontColors.Location = New System.Drawing.Point(5, 24)
        Me.cmbFontColors.Name = "cmbFontColors"
        Me.cmbFontColors.Size = New System.Drawing.Size(231, 25)
        Me.cmbFontColors.TabIndex = 235
        '
        'txtRowIndex
        '
        Me.txtRowIndex.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.txtRowIndex.Location = New System.Drawing.Point(898, 130)
        Me.txtRowIndex.MaxLength = 4
        Me.txtRowIndex.Name = "txtRowIndex"
        Me.txtRowIndex.Size = New System.Drawing.Size(98, 23)
        Me.txtRowIndex.TabIndex = 248
        Me.txtRowIndex.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRowIndex.Visible = False
        '
        'pnlTagDetails
        '
        Me.pnlTagDetails.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTagDetails.Controls.Add(Me.cmdTagPanelClose)
        Me.pnlTagDetails.Controls.Add(Me.cmbTagSelection)
        Me.pnlTagDetails.Controls.Add(Me.cmbTag)
        Me.pnlTagDetails.Controls.Add(Me.Label4)
        Me.pnlTagDetails.Location = New System.Drawing.Point(501, 301)
        Me.pnlTagDetails.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlTagDetails.Name = "pnlTagDetails"
        Me.pnlTagDetails.Size = New System.Drawing.Size(541, 98)
        Me.pnlTagDetails.TabIndex = 251
        Me.pnlTagDetails.Visible = False
        '
        'cmdTagPanelClose
        '
        Me.cmdTagPanelClose.BackColor = System.Drawing.Color.Transparent
        Me.cmdTagPanelClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdTagPanelClose.FlatAppearance.BorderSize = 0
        Me.cmdTagPanelClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTagPanelClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTagPanelClose.ForeColor = System.Drawing.Color.Black
        Me.cmdTagPanelClose.Image = CType(resources.GetObject("cmdTagPanelClose.Image"), System.Drawing.Image)
        Me.cmdTagPanelClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdTagPanelClose.Location = New System.Drawing.Point(428, 32)
        Me.cmdTagPanelClose.Name = "cmdTagPanelClose"
        Me.cmdTagPanelClose.Size = New System.Drawing.Size(86, 30)
        Me.cmdTagPanelClose.TabIndex = 243
        Me.cmdTagPanelClose.Text = "&Close"
        Me.cmdTagPanelClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdTagPanelClose.UseVisualStyleBackColor = False
        '
        'cmbTagSelection
        '
        Me.cmbTagSelection.BackColor = System.Drawing.Color.Transparent
        Me.cmbTagSelection.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbTagSelection.FlatAppearance.BorderSize = 0
        Me.cmbTagSelection.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbTagSelection.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbTagSelection.ForeColor = System.Drawing.Color.Black
        Me.cmbTagSelection.Image = CType(resources.GetObject("cmbTagSelection.Image"), System.Drawing.Image)
        Me.cmbTagSelection.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmbTagSelection.Location = New System.Drawing.Point(335, 32)
        Me.cmbTagSelection.Name = "cmbTagSelection"
        Me.cmbTagSelection.Size = New System.Drawing.Size(86, 30)
        Me.cmbTagSelection.TabIndex = 242
        Me.cmbTagSelection.Text = "&Ok"
        Me.cmbTagSelection.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmbTagSelection.UseVisualStyleBackColor = False
        '
        'cmbTag
        '
        Me.cmbTag.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbTag.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbTag.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbTag.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cmbTag.FormattingEnabled = True
        Me.cmbTag.Location = New System.Drawing.Point(99, 36)
        Me.cmbTag.Name = "cmbTag"
        Me.cmbTag.Size = New System.Drawing.Size(231, 25)
        Me.cmbTag.TabIndex = 236
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(11, 41)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 16)
        Me.Label4.TabIndex = 226
        Me.Label4.Text = "Tag Name"
        '
        'Formula_Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(976, 418)
        Me.Controls.Add(Me.pnlTagDetails)
        Me.Controls.Add(Me.chkUpdateSimilarUnit)
        Me.Controls.Add(Me.cmdClearRecords)
        Me.Controls.Add(Me.txtRowIndex)
        Me.Controls.Add(Me.cmdAddFormula)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.grpText)
        Me.Controls.Add(Me.pnlCondition)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.grdReplaceCondition)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Formula_Form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FORMULA FIELD"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpText.ResumeLayout(False)
        Me.grpText.PerformLayout()
        Me.pnlCondition.ResumeLayout(False)
        Me.pnlCondition.PerformLayout()
        CType(Me.grdReplaceCondition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.pnlTagDetails.ResumeLayout(False)
        Me.pnlTagDetails.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFonts As System.Windows.Forms.TextBox
    Friend WithEvents cmdFontDetails As System.Windows.Forms.Button
    Friend WithEvents grpText As System.Windows.Forms.GroupBox
    Friend WithEvents pnlCondition As System.Windows.Forms.Panel
    Friend WithEvents cmbField As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCondition As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents grdReplaceCondition As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTagValue As System.Windows.Forms.TextBox
    Friend WithEvents txtNewTagValue As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbFontColors As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAddFormula As System.Windows.Forms.Button
    Friend WithEvents cmdClearFonts As System.Windows.Forms.Button
    Friend WithEvents cmdColorClear As System.Windows.Forms.Button
    Friend WithEvents txtRowIndex As System.Windows.Forms.TextBox
    Friend WithEvents cmdClearRecords As System.Windows.Forms.Button
    Friend WithEvents chkUpdateSimilarUnit As System.Windows.Forms.CheckBox
    Friend WithEvents cmdPopulateTags As System.Windows.Forms.Button
    Friend WithEvents pnlTagDetails As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbTag As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTagSelection As System.Windows.Forms.Button
    Friend WithEvents cmdTagPanelClose As System.Windows.Forms.Button
End Class
