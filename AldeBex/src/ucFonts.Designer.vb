<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucFonts
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucFonts))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbFontColors = New System.Windows.Forms.ComboBox()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.txtFonts = New System.Windows.Forms.TextBox()
        Me.cmdFontDetails = New System.Windows.Forms.Button()
        Me.cmbBgColor = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(37, 117)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(115, 28)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Fore Color"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbFontColors
        '
        Me.cmbFontColors.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbFontColors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFontColors.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cmbFontColors.FormattingEnabled = True
        Me.cmbFontColors.Location = New System.Drawing.Point(160, 117)
        Me.cmbFontColors.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbFontColors.Name = "cmbFontColors"
        Me.cmbFontColors.Size = New System.Drawing.Size(396, 28)
        Me.cmbFontColors.TabIndex = 209
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.Transparent
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdClose.FlatAppearance.BorderSize = 0
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.White
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClose.Location = New System.Drawing.Point(510, 242)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(115, 49)
        Me.cmdClose.TabIndex = 213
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
        Me.cmdSave.ForeColor = System.Drawing.Color.White
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(384, 244)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(115, 49)
        Me.cmdSave.TabIndex = 212
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lblTitle)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(660, 40)
        Me.Panel1.TabIndex = 214
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Location = New System.Drawing.Point(4, 6)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(629, 28)
        Me.lblTitle.TabIndex = 3
        Me.lblTitle.Text = "Font Name"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'MessageLabel
        '
        Me.MessageLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MessageLabel.BackColor = System.Drawing.Color.Transparent
        Me.MessageLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MessageLabel.ForeColor = System.Drawing.Color.White
        Me.MessageLabel.Location = New System.Drawing.Point(37, 59)
        Me.MessageLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.MessageLabel.Name = "MessageLabel"
        Me.MessageLabel.Size = New System.Drawing.Size(115, 28)
        Me.MessageLabel.TabIndex = 2
        Me.MessageLabel.Text = "Font Details"
        Me.MessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFonts
        '
        Me.txtFonts.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.txtFonts.Location = New System.Drawing.Point(160, 60)
        Me.txtFonts.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFonts.MaxLength = 4
        Me.txtFonts.Name = "txtFonts"
        Me.txtFonts.ReadOnly = True
        Me.txtFonts.Size = New System.Drawing.Size(396, 27)
        Me.txtFonts.TabIndex = 236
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
        Me.cmdFontDetails.Location = New System.Drawing.Point(561, 54)
        Me.cmdFontDetails.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFontDetails.Name = "cmdFontDetails"
        Me.cmdFontDetails.Size = New System.Drawing.Size(39, 39)
        Me.cmdFontDetails.TabIndex = 237
        Me.cmdFontDetails.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdFontDetails.UseVisualStyleBackColor = True
        '
        'cmbBgColor
        '
        Me.cmbBgColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbBgColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBgColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cmbBgColor.FormattingEnabled = True
        Me.cmbBgColor.Location = New System.Drawing.Point(160, 175)
        Me.cmbBgColor.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbBgColor.Name = "cmbBgColor"
        Me.cmbBgColor.Size = New System.Drawing.Size(396, 28)
        Me.cmbBgColor.TabIndex = 240
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(8, 175)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 28)
        Me.Label1.TabIndex = 239
        Me.Label1.Text = "Bg. Color"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ucFonts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.cmbBgColor)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtFonts)
        Me.Controls.Add(Me.cmdFontDetails)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmbFontColors)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.MessageLabel)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ucFonts"
        Me.Size = New System.Drawing.Size(660, 309)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbFontColors As System.Windows.Forms.ComboBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents txtFonts As System.Windows.Forms.TextBox
    Friend WithEvents cmdFontDetails As System.Windows.Forms.Button
    Friend WithEvents cmbBgColor As System.Windows.Forms.ComboBox
    Public WithEvents Label1 As System.Windows.Forms.Label
End Class
