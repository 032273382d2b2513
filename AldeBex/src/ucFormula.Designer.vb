<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucFormula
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucFormula))
        Me.grdReplace = New System.Windows.Forms.DataGridView()
        Me.OText = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NText = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmbCondition1 = New System.Windows.Forms.ComboBox()
        Me.txtText = New System.Windows.Forms.TextBox()
        Me.cmbField = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbFontColors = New System.Windows.Forms.ComboBox()
        Me.cmdFontDetails = New System.Windows.Forms.Button()
        Me.txtFonts = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmdWhereCondition1 = New System.Windows.Forms.Button()
        CType(Me.grdReplace, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdReplace
        '
        Me.grdReplace.AllowDrop = True
        Me.grdReplace.AllowUserToOrderColumns = True
        Me.grdReplace.AllowUserToResizeColumns = False
        Me.grdReplace.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdReplace.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdReplace.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdReplace.ColumnHeadersHeight = 25
        Me.grdReplace.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdReplace.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.OText, Me.NText})
        Me.grdReplace.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdReplace.DefaultCellStyle = DataGridViewCellStyle5
        Me.grdReplace.Location = New System.Drawing.Point(13, 258)
        Me.grdReplace.Margin = New System.Windows.Forms.Padding(4)
        Me.grdReplace.Name = "grdReplace"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdReplace.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdReplace.RowHeadersWidth = 45
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdReplace.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.grdReplace.RowTemplate.Height = 50
        Me.grdReplace.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdReplace.Size = New System.Drawing.Size(1253, 267)
        Me.grdReplace.TabIndex = 15
        '
        'OText
        '
        Me.OText.HeaderText = "Text"
        Me.OText.MaxInputLength = 100
        Me.OText.Name = "OText"
        Me.OText.Width = 250
        '
        'NText
        '
        Me.NText.HeaderText = "Replace Text"
        Me.NText.MaxInputLength = 100
        Me.NText.Name = "NText"
        Me.NText.Width = 250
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
        Me.cmdClose.Location = New System.Drawing.Point(410, 552)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(115, 49)
        Me.cmdClose.TabIndex = 17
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
        Me.cmdSave.Location = New System.Drawing.Point(284, 554)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(115, 49)
        Me.cmdSave.TabIndex = 16
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'cmbCondition1
        '
        Me.cmbCondition1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbCondition1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCondition1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCondition1.FormattingEnabled = True
        Me.cmbCondition1.Items.AddRange(New Object() {"", "=", "<>", ">", "<", "in", "not in", "%like", "like%", "%like%", "%not like", "not like%", "%not like%"})
        Me.cmbCondition1.Location = New System.Drawing.Point(330, 33)
        Me.cmbCondition1.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbCondition1.Name = "cmbCondition1"
        Me.cmbCondition1.Size = New System.Drawing.Size(105, 28)
        Me.cmbCondition1.TabIndex = 19
        '
        'txtText
        '
        Me.txtText.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtText.Location = New System.Drawing.Point(7, 27)
        Me.txtText.Margin = New System.Windows.Forms.Padding(4)
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.Size = New System.Drawing.Size(405, 92)
        Me.txtText.TabIndex = 20
        '
        'cmbField
        '
        Me.cmbField.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbField.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbField.FormattingEnabled = True
        Me.cmbField.Items.AddRange(New Object() {"Select Field", "Category", "Id"})
        Me.cmbField.Location = New System.Drawing.Point(48, 34)
        Me.cmbField.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbField.Name = "cmbField"
        Me.cmbField.Size = New System.Drawing.Size(273, 28)
        Me.cmbField.TabIndex = 18
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(12, 32)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 32)
        Me.Label3.TabIndex = 230
        Me.Label3.Text = "IF"
        '
        'cmbFontColors
        '
        Me.cmbFontColors.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbFontColors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFontColors.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cmbFontColors.FormattingEnabled = True
        Me.cmbFontColors.Location = New System.Drawing.Point(26, 52)
        Me.cmbFontColors.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbFontColors.Name = "cmbFontColors"
        Me.cmbFontColors.Size = New System.Drawing.Size(307, 28)
        Me.cmbFontColors.TabIndex = 235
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
        Me.cmdFontDetails.Location = New System.Drawing.Point(388, 49)
        Me.cmdFontDetails.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFontDetails.Name = "cmdFontDetails"
        Me.cmdFontDetails.Size = New System.Drawing.Size(39, 39)
        Me.cmdFontDetails.TabIndex = 234
        Me.cmdFontDetails.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdFontDetails.UseVisualStyleBackColor = True
        '
        'txtFonts
        '
        Me.txtFonts.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.txtFonts.Location = New System.Drawing.Point(7, 53)
        Me.txtFonts.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFonts.MaxLength = 4
        Me.txtFonts.Name = "txtFonts"
        Me.txtFonts.ReadOnly = True
        Me.txtFonts.Size = New System.Drawing.Size(373, 27)
        Me.txtFonts.TabIndex = 233
        Me.txtFonts.Text = "Arial, 9.75pt"
        '
        'TextBox1
        '
        Me.TextBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(450, 9)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(390, 80)
        Me.TextBox1.TabIndex = 236
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Controls.Add(Me.cmbField)
        Me.Panel1.Controls.Add(Me.cmbCondition1)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Location = New System.Drawing.Point(6, 11)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1066, 96)
        Me.Panel1.TabIndex = 237
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(848, 32)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 32)
        Me.Label2.TabIndex = 237
        Me.Label2.Text = "THEN"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtText)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox1.Location = New System.Drawing.Point(6, 113)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(435, 129)
        Me.GroupBox1.TabIndex = 238
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "TEXT"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtFonts)
        Me.GroupBox2.Controls.Add(Me.cmdFontDetails)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox2.Location = New System.Drawing.Point(456, 113)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(435, 129)
        Me.GroupBox2.TabIndex = 239
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "TEXT FONT"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmbFontColors)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox3.Location = New System.Drawing.Point(907, 113)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(359, 129)
        Me.GroupBox3.TabIndex = 240
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "TEXT COLOR"
        '
        'cmdWhereCondition1
        '
        Me.cmdWhereCondition1.BackColor = System.Drawing.Color.Transparent
        Me.cmdWhereCondition1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdWhereCondition1.FlatAppearance.BorderSize = 0
        Me.cmdWhereCondition1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdWhereCondition1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdWhereCondition1.ForeColor = System.Drawing.Color.Black
        Me.cmdWhereCondition1.Image = CType(resources.GetObject("cmdWhereCondition1.Image"), System.Drawing.Image)
        Me.cmdWhereCondition1.Location = New System.Drawing.Point(1288, 153)
        Me.cmdWhereCondition1.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdWhereCondition1.Name = "cmdWhereCondition1"
        Me.cmdWhereCondition1.Size = New System.Drawing.Size(39, 48)
        Me.cmdWhereCondition1.TabIndex = 278
        Me.cmdWhereCondition1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdWhereCondition1.UseVisualStyleBackColor = False
        '
        'ucFormula
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.cmdWhereCondition1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.grdReplace)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ucFormula"
        Me.Size = New System.Drawing.Size(1340, 626)
        CType(Me.grdReplace, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grdReplace As DataGridView
    Friend WithEvents OText As DataGridViewTextBoxColumn
    Friend WithEvents NText As DataGridViewTextBoxColumn
    Friend WithEvents cmdClose As Button
    Friend WithEvents cmdSave As Button
    Friend WithEvents cmbCondition1 As ComboBox
    Friend WithEvents txtText As TextBox
    Friend WithEvents cmbField As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cmbFontColors As ComboBox
    Friend WithEvents cmdFontDetails As Button
    Friend WithEvents txtFonts As TextBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents cmdWhereCondition1 As Button
End Class
