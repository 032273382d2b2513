<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Tag_Grouping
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Tag_Grouping))
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lblFormName = New System.Windows.Forms.Label()
        Me.pnlSQL = New System.Windows.Forms.Panel()
        Me.cmbSubUnit = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSourceType = New System.Windows.Forms.TextBox()
        Me.cmdAddAllTags = New System.Windows.Forms.Button()
        Me.lblLastModification = New System.Windows.Forms.Label()
        Me.cmbGetTagPath = New System.Windows.Forms.Button()
        Me.cmbUnit = New System.Windows.Forms.ComboBox()
        Me.txtRecordId = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbSource = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlSQL.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(6, 72)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(1009, 1)
        Me.Label21.TabIndex = 94
        Me.Label21.Text = "Label21"
        '
        'lblFormName
        '
        Me.lblFormName.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormName.Location = New System.Drawing.Point(12, 9)
        Me.lblFormName.Name = "lblFormName"
        Me.lblFormName.Size = New System.Drawing.Size(276, 57)
        Me.lblFormName.TabIndex = 93
        Me.lblFormName.Text = "Tag Grouping"
        Me.lblFormName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSQL
        '
        Me.pnlSQL.Controls.Add(Me.cmbSubUnit)
        Me.pnlSQL.Controls.Add(Me.Label1)
        Me.pnlSQL.Controls.Add(Me.txtSourceType)
        Me.pnlSQL.Controls.Add(Me.cmdAddAllTags)
        Me.pnlSQL.Controls.Add(Me.lblLastModification)
        Me.pnlSQL.Controls.Add(Me.cmbGetTagPath)
        Me.pnlSQL.Controls.Add(Me.cmbUnit)
        Me.pnlSQL.Controls.Add(Me.txtRecordId)
        Me.pnlSQL.Controls.Add(Me.Label4)
        Me.pnlSQL.Controls.Add(Me.Label3)
        Me.pnlSQL.Controls.Add(Me.cmbSource)
        Me.pnlSQL.Location = New System.Drawing.Point(4, 79)
        Me.pnlSQL.Name = "pnlSQL"
        Me.pnlSQL.Size = New System.Drawing.Size(958, 92)
        Me.pnlSQL.TabIndex = 0
        '
        'cmbSubUnit
        '
        Me.cmbSubUnit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbSubUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSubUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSubUnit.FormattingEnabled = True
        Me.cmbSubUnit.Location = New System.Drawing.Point(473, 51)
        Me.cmbSubUnit.Name = "cmbSubUnit"
        Me.cmbSubUnit.Size = New System.Drawing.Size(273, 24)
        Me.cmbSubUnit.TabIndex = 265
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(399, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 16)
        Me.Label1.TabIndex = 266
        Me.Label1.Text = "Sub Unit"
        '
        'txtSourceType
        '
        Me.txtSourceType.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.txtSourceType.Location = New System.Drawing.Point(881, 3)
        Me.txtSourceType.MaxLength = 50
        Me.txtSourceType.Name = "txtSourceType"
        Me.txtSourceType.Size = New System.Drawing.Size(68, 23)
        Me.txtSourceType.TabIndex = 264
        Me.txtSourceType.Visible = False
        '
        'cmdAddAllTags
        '
        Me.cmdAddAllTags.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdAddAllTags.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdAddAllTags.FlatAppearance.BorderSize = 0
        Me.cmdAddAllTags.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAddAllTags.Image = CType(resources.GetObject("cmdAddAllTags.Image"), System.Drawing.Image)
        Me.cmdAddAllTags.Location = New System.Drawing.Point(912, 39)
        Me.cmdAddAllTags.Name = "cmdAddAllTags"
        Me.cmdAddAllTags.Size = New System.Drawing.Size(34, 31)
        Me.cmdAddAllTags.TabIndex = 109
        Me.ToolTip1.SetToolTip(Me.cmdAddAllTags, "CLICK HERE TO ALL TAGS")
        Me.cmdAddAllTags.UseVisualStyleBackColor = True
        Me.cmdAddAllTags.Visible = False
        '
        'lblLastModification
        '
        Me.lblLastModification.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastModification.Location = New System.Drawing.Point(628, 20)
        Me.lblLastModification.Name = "lblLastModification"
        Me.lblLastModification.Size = New System.Drawing.Size(321, 16)
        Me.lblLastModification.TabIndex = 108
        '
        'cmbGetTagPath
        '
        Me.cmbGetTagPath.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmbGetTagPath.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbGetTagPath.FlatAppearance.BorderSize = 0
        Me.cmbGetTagPath.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbGetTagPath.Image = CType(resources.GetObject("cmbGetTagPath.Image"), System.Drawing.Image)
        Me.cmbGetTagPath.Location = New System.Drawing.Point(872, 39)
        Me.cmbGetTagPath.Name = "cmbGetTagPath"
        Me.cmbGetTagPath.Size = New System.Drawing.Size(34, 31)
        Me.cmbGetTagPath.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cmbGetTagPath, "CLICK HERE TO FETCH TAGPATH*")
        Me.cmbGetTagPath.UseVisualStyleBackColor = True
        Me.cmbGetTagPath.Visible = False
        '
        'cmbUnit
        '
        Me.cmbUnit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbUnit.FormattingEnabled = True
        Me.cmbUnit.Location = New System.Drawing.Point(100, 51)
        Me.cmbUnit.Name = "cmbUnit"
        Me.cmbUnit.Size = New System.Drawing.Size(273, 24)
        Me.cmbUnit.TabIndex = 1
        '
        'txtRecordId
        '
        Me.txtRecordId.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtRecordId.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRecordId.Location = New System.Drawing.Point(797, 2)
        Me.txtRecordId.Name = "txtRecordId"
        Me.txtRecordId.Size = New System.Drawing.Size(47, 22)
        Me.txtRecordId.TabIndex = 107
        Me.txtRecordId.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(26, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 16)
        Me.Label4.TabIndex = 102
        Me.Label4.Text = "Unit*"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(26, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 99
        Me.Label3.Text = "Source*"
        '
        'cmbSource
        '
        Me.cmbSource.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSource.FormattingEnabled = True
        Me.cmbSource.Location = New System.Drawing.Point(100, 17)
        Me.cmbSource.Name = "cmbSource"
        Me.cmbSource.Size = New System.Drawing.Size(273, 24)
        Me.cmbSource.TabIndex = 0
        '
        'Tag_Grouping
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(962, 174)
        Me.Controls.Add(Me.pnlSQL)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.lblFormName)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Tag_Grouping"
        Me.Text = "TAG GROUPING"
        Me.pnlSQL.ResumeLayout(False)
        Me.pnlSQL.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label21 As Label
    Friend WithEvents lblFormName As Label
    Friend WithEvents pnlSQL As Panel
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents cmbSource As ComboBox
    Friend WithEvents txtRecordId As TextBox
    Friend WithEvents cmbUnit As ComboBox
    Friend WithEvents cmbGetTagPath As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents lblLastModification As Label
    Friend WithEvents cmdAddAllTags As Button
    Friend WithEvents txtSourceType As TextBox
    Friend WithEvents cmbSubUnit As ComboBox
    Friend WithEvents Label1 As Label
End Class
