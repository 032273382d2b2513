<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTagSelection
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTagSelection))
        Me.lstTags = New System.Windows.Forms.ListBox()
        Me.cmbTag = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmdAddTag = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lstTags
        '
        Me.lstTags.FormattingEnabled = True
        Me.lstTags.Location = New System.Drawing.Point(77, 46)
        Me.lstTags.Name = "lstTags"
        Me.lstTags.Size = New System.Drawing.Size(396, 264)
        Me.lstTags.TabIndex = 273
        '
        'cmbTag
        '
        Me.cmbTag.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbTag.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTag.FormattingEnabled = True
        Me.cmbTag.Location = New System.Drawing.Point(77, 16)
        Me.cmbTag.Name = "cmbTag"
        Me.cmbTag.Size = New System.Drawing.Size(273, 24)
        Me.cmbTag.TabIndex = 271
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(3, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 16)
        Me.Label6.TabIndex = 270
        Me.Label6.Text = "Tag Path*"
        '
        'cmdAddTag
        '
        Me.cmdAddTag.BackColor = System.Drawing.Color.Transparent
        Me.cmdAddTag.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdAddTag.FlatAppearance.BorderSize = 0
        Me.cmdAddTag.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAddTag.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddTag.ForeColor = System.Drawing.Color.Black
        Me.cmdAddTag.Image = CType(resources.GetObject("cmdAddTag.Image"), System.Drawing.Image)
        Me.cmdAddTag.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAddTag.Location = New System.Drawing.Point(357, 9)
        Me.cmdAddTag.Name = "cmdAddTag"
        Me.cmdAddTag.Size = New System.Drawing.Size(116, 38)
        Me.cmdAddTag.TabIndex = 272
        Me.cmdAddTag.Text = "&Add Tag"
        Me.cmdAddTag.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAddTag.UseVisualStyleBackColor = False
        '
        'cmdClose
        '
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.Location = New System.Drawing.Point(3, 280)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(68, 30)
        Me.cmdClose.TabIndex = 274
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.Visible = False
        '
        'ucTagSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lstTags)
        Me.Controls.Add(Me.cmdAddTag)
        Me.Controls.Add(Me.cmbTag)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmdClose)
        Me.Name = "ucTagSelection"
        Me.Size = New System.Drawing.Size(492, 323)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstTags As ListBox
    Friend WithEvents cmdAddTag As Button
    Friend WithEvents cmbTag As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cmdClose As Button
End Class
