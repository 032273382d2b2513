<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucReportSection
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucReportSection))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdTable = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbReportSection = New System.Windows.Forms.ComboBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmbReportSection)
        Me.Panel1.Controls.Add(Me.cmdClose)
        Me.Panel1.Controls.Add(Me.cmdTable)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(6, 10)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(439, 134)
        Me.Panel1.TabIndex = 0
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
        Me.cmdClose.Location = New System.Drawing.Point(264, 75)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(121, 38)
        Me.cmdClose.TabIndex = 213
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'cmdTable
        '
        Me.cmdTable.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdTable.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdTable.FlatAppearance.BorderSize = 0
        Me.cmdTable.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTable.Image = CType(resources.GetObject("cmdTable.Image"), System.Drawing.Image)
        Me.cmdTable.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdTable.Location = New System.Drawing.Point(33, 75)
        Me.cmdTable.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdTable.Name = "cmdTable"
        Me.cmdTable.Size = New System.Drawing.Size(205, 38)
        Me.cmdTable.TabIndex = 212
        Me.cmdTable.Text = "Update Section"
        Me.cmdTable.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdTable.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(19, 17)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 20)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "Report Section"
        '
        'cmbReportSection
        '
        Me.cmbReportSection.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbReportSection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReportSection.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cmbReportSection.FormattingEnabled = True
        Me.cmbReportSection.Location = New System.Drawing.Point(147, 14)
        Me.cmbReportSection.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbReportSection.Name = "cmbReportSection"
        Me.cmbReportSection.Size = New System.Drawing.Size(277, 28)
        Me.cmbReportSection.TabIndex = 214
        '
        'ucReportSection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ucReportSection"
        Me.Size = New System.Drawing.Size(450, 152)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents cmdTable As Button
    Friend WithEvents cmdClose As Button
    Friend WithEvents cmbReportSection As ComboBox
End Class
