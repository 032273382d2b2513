<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Tag_Config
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Tag_Config))
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdTreeSearch = New System.Windows.Forms.Button()
        Me.cmdAddTags = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdPopulateTags = New System.Windows.Forms.Button()
        Me.cmdTagSearch = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.grdReportsTags = New System.Windows.Forms.DataGridView()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.lbltxtTotalTags = New System.Windows.Forms.Label()
        Me.lbltxtRecordCount = New System.Windows.Forms.Label()
        Me.txtSearchTags = New System.Windows.Forms.TextBox()
        Me.cmbReportType = New System.Windows.Forms.ComboBox()
        Me.txtSourceType = New System.Windows.Forms.TextBox()
        Me.txtTreeSearch = New System.Windows.Forms.TextBox()
        Me.cmbSourceType = New System.Windows.Forms.ComboBox()
        Me.trvSource = New System.Windows.Forms.TreeView()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.grdReportsTags, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'cmdTreeSearch
        '
        Me.cmdTreeSearch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdTreeSearch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdTreeSearch.FlatAppearance.BorderSize = 0
        Me.cmdTreeSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTreeSearch.Image = CType(resources.GetObject("cmdTreeSearch.Image"), System.Drawing.Image)
        Me.cmdTreeSearch.Location = New System.Drawing.Point(346, 68)
        Me.cmdTreeSearch.Name = "cmdTreeSearch"
        Me.cmdTreeSearch.Size = New System.Drawing.Size(34, 31)
        Me.cmdTreeSearch.TabIndex = 209
        Me.ToolTip1.SetToolTip(Me.cmdTreeSearch, "CLICK HERE TO SEARCH TAG")
        Me.cmdTreeSearch.UseVisualStyleBackColor = True
        '
        'cmdAddTags
        '
        Me.cmdAddTags.BackColor = System.Drawing.Color.Transparent
        Me.cmdAddTags.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdAddTags.FlatAppearance.BorderSize = 0
        Me.cmdAddTags.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAddTags.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddTags.ForeColor = System.Drawing.Color.Black
        Me.cmdAddTags.Image = CType(resources.GetObject("cmdAddTags.Image"), System.Drawing.Image)
        Me.cmdAddTags.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAddTags.Location = New System.Drawing.Point(446, 6)
        Me.cmdAddTags.Name = "cmdAddTags"
        Me.cmdAddTags.Size = New System.Drawing.Size(138, 41)
        Me.cmdAddTags.TabIndex = 213
        Me.cmdAddTags.Text = "&Add Tags"
        Me.cmdAddTags.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdAddTags, "ADD TAGS FROM TAG LIST")
        Me.cmdAddTags.UseVisualStyleBackColor = False
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.Color.Transparent
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdDelete.FlatAppearance.BorderSize = 0
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.ForeColor = System.Drawing.Color.Black
        Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
        Me.cmdDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDelete.Location = New System.Drawing.Point(590, 6)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(138, 41)
        Me.cmdDelete.TabIndex = 215
        Me.cmdDelete.Text = "&Delete Tag"
        Me.cmdDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdDelete, "DELETE TAG")
        Me.cmdDelete.UseVisualStyleBackColor = False
        '
        'cmdPopulateTags
        '
        Me.cmdPopulateTags.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdPopulateTags.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPopulateTags.FlatAppearance.BorderSize = 0
        Me.cmdPopulateTags.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPopulateTags.Image = CType(resources.GetObject("cmdPopulateTags.Image"), System.Drawing.Image)
        Me.cmdPopulateTags.Location = New System.Drawing.Point(346, 35)
        Me.cmdPopulateTags.Name = "cmdPopulateTags"
        Me.cmdPopulateTags.Size = New System.Drawing.Size(34, 31)
        Me.cmdPopulateTags.TabIndex = 217
        Me.ToolTip1.SetToolTip(Me.cmdPopulateTags, "CLICK HERE TO FETCH TAGS")
        Me.cmdPopulateTags.UseVisualStyleBackColor = True
        '
        'cmdTagSearch
        '
        Me.cmdTagSearch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdTagSearch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdTagSearch.FlatAppearance.BorderSize = 0
        Me.cmdTagSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTagSearch.Image = CType(resources.GetObject("cmdTagSearch.Image"), System.Drawing.Image)
        Me.cmdTagSearch.Location = New System.Drawing.Point(971, 14)
        Me.cmdTagSearch.Name = "cmdTagSearch"
        Me.cmdTagSearch.Size = New System.Drawing.Size(34, 31)
        Me.cmdTagSearch.TabIndex = 221
        Me.ToolTip1.SetToolTip(Me.cmdTagSearch, "CLICK HERE TO SEARCH TAG")
        Me.cmdTagSearch.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'grdReportsTags
        '
        Me.grdReportsTags.AllowDrop = True
        Me.grdReportsTags.AllowUserToAddRows = False
        Me.grdReportsTags.AllowUserToDeleteRows = False
        Me.grdReportsTags.AllowUserToOrderColumns = True
        Me.grdReportsTags.AllowUserToResizeColumns = False
        Me.grdReportsTags.AllowUserToResizeRows = False
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdReportsTags.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle15
        Me.grdReportsTags.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdReportsTags.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.grdReportsTags.ColumnHeadersHeight = 50
        Me.grdReportsTags.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdReportsTags.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdReportsTags.DefaultCellStyle = DataGridViewCellStyle17
        Me.grdReportsTags.Location = New System.Drawing.Point(430, 70)
        Me.grdReportsTags.Name = "grdReportsTags"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdReportsTags.RowHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.grdReportsTags.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdReportsTags.RowsDefaultCellStyle = DataGridViewCellStyle19
        Me.grdReportsTags.RowTemplate.Height = 35
        Me.grdReportsTags.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdReportsTags.Size = New System.Drawing.Size(714, 623)
        Me.grdReportsTags.TabIndex = 14
        '
        'pnlMain
        '
        Me.pnlMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlMain.Controls.Add(Me.lbltxtTotalTags)
        Me.pnlMain.Controls.Add(Me.lbltxtRecordCount)
        Me.pnlMain.Controls.Add(Me.cmdTagSearch)
        Me.pnlMain.Controls.Add(Me.txtSearchTags)
        Me.pnlMain.Controls.Add(Me.cmbReportType)
        Me.pnlMain.Controls.Add(Me.txtSourceType)
        Me.pnlMain.Controls.Add(Me.cmdPopulateTags)
        Me.pnlMain.Controls.Add(Me.cmdDelete)
        Me.pnlMain.Controls.Add(Me.cmdAddTags)
        Me.pnlMain.Controls.Add(Me.cmdTreeSearch)
        Me.pnlMain.Controls.Add(Me.txtTreeSearch)
        Me.pnlMain.Controls.Add(Me.cmbSourceType)
        Me.pnlMain.Controls.Add(Me.trvSource)
        Me.pnlMain.Controls.Add(Me.grdReportsTags)
        Me.pnlMain.Location = New System.Drawing.Point(4, 2)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(1158, 702)
        Me.pnlMain.TabIndex = 0
        '
        'lbltxtTotalTags
        '
        Me.lbltxtTotalTags.AutoSize = True
        Me.lbltxtTotalTags.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltxtTotalTags.Location = New System.Drawing.Point(427, 48)
        Me.lbltxtTotalTags.Name = "lbltxtTotalTags"
        Me.lbltxtTotalTags.Size = New System.Drawing.Size(81, 16)
        Me.lbltxtTotalTags.TabIndex = 223
        Me.lbltxtTotalTags.Text = "Total Tags: 0"
        Me.lbltxtTotalTags.Visible = False
        '
        'lbltxtRecordCount
        '
        Me.lbltxtRecordCount.AutoSize = True
        Me.lbltxtRecordCount.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltxtRecordCount.Location = New System.Drawing.Point(8, 97)
        Me.lbltxtRecordCount.Name = "lbltxtRecordCount"
        Me.lbltxtRecordCount.Size = New System.Drawing.Size(71, 16)
        Me.lbltxtRecordCount.TabIndex = 222
        Me.lbltxtRecordCount.Text = "0 of 0 Tags"
        Me.lbltxtRecordCount.Visible = False
        '
        'txtSearchTags
        '
        Me.txtSearchTags.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.txtSearchTags.Location = New System.Drawing.Point(725, 14)
        Me.txtSearchTags.MaxLength = 50
        Me.txtSearchTags.Name = "txtSearchTags"
        Me.txtSearchTags.Size = New System.Drawing.Size(234, 23)
        Me.txtSearchTags.TabIndex = 220
        '
        'cmbReportType
        '
        Me.cmbReportType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbReportType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReportType.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cmbReportType.FormattingEnabled = True
        Me.cmbReportType.Location = New System.Drawing.Point(5, 39)
        Me.cmbReportType.Name = "cmbReportType"
        Me.cmbReportType.Size = New System.Drawing.Size(336, 25)
        Me.cmbReportType.TabIndex = 219
        '
        'txtSourceType
        '
        Me.txtSourceType.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.txtSourceType.Location = New System.Drawing.Point(1088, 3)
        Me.txtSourceType.MaxLength = 50
        Me.txtSourceType.Name = "txtSourceType"
        Me.txtSourceType.Size = New System.Drawing.Size(68, 23)
        Me.txtSourceType.TabIndex = 218
        Me.txtSourceType.Visible = False
        '
        'txtTreeSearch
        '
        Me.txtTreeSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.txtTreeSearch.Location = New System.Drawing.Point(5, 70)
        Me.txtTreeSearch.MaxLength = 50
        Me.txtTreeSearch.Name = "txtTreeSearch"
        Me.txtTreeSearch.Size = New System.Drawing.Size(336, 23)
        Me.txtTreeSearch.TabIndex = 208
        '
        'cmbSourceType
        '
        Me.cmbSourceType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbSourceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSourceType.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cmbSourceType.FormattingEnabled = True
        Me.cmbSourceType.Location = New System.Drawing.Point(5, 8)
        Me.cmbSourceType.Name = "cmbSourceType"
        Me.cmbSourceType.Size = New System.Drawing.Size(336, 25)
        Me.cmbSourceType.TabIndex = 207
        '
        'trvSource
        '
        Me.trvSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.trvSource.CheckBoxes = True
        Me.trvSource.Location = New System.Drawing.Point(5, 117)
        Me.trvSource.Margin = New System.Windows.Forms.Padding(2)
        Me.trvSource.Name = "trvSource"
        Me.trvSource.Size = New System.Drawing.Size(420, 577)
        Me.trvSource.TabIndex = 206
        '
        'Timer1
        '
        '
        'Tag_Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1175, 707)
        Me.Controls.Add(Me.pnlMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Tag_Config"
        Me.Text = "TAG CONFIGURATION"
        CType(Me.grdReportsTags, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents grdReportsTags As System.Windows.Forms.DataGridView
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents trvSource As System.Windows.Forms.TreeView
    Friend WithEvents cmbSourceType As System.Windows.Forms.ComboBox
    Friend WithEvents txtTreeSearch As System.Windows.Forms.TextBox
    Friend WithEvents cmdTreeSearch As System.Windows.Forms.Button
    Friend WithEvents cmdAddTags As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdPopulateTags As System.Windows.Forms.Button
    Friend WithEvents txtSourceType As System.Windows.Forms.TextBox
    Friend WithEvents cmbReportType As System.Windows.Forms.ComboBox
    Friend WithEvents cmdTagSearch As System.Windows.Forms.Button
    Friend WithEvents txtSearchTags As System.Windows.Forms.TextBox
    Friend WithEvents lbltxtRecordCount As System.Windows.Forms.Label
    Friend WithEvents lbltxtTotalTags As System.Windows.Forms.Label
End Class
