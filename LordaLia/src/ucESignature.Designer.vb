<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucESignature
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucESignature))
        Me.PnlHeader = New System.Windows.Forms.Panel()
        Me.lblConnectionTitle = New System.Windows.Forms.Label()
        Me.pnlESignature = New System.Windows.Forms.Panel()
        Me.cmbDomainName = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.lblComment = New System.Windows.Forms.Label()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdValidateUser = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtUserPassword = New System.Windows.Forms.TextBox()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.pnlWait = New System.Windows.Forms.Panel()
        Me.Marque = New System.Windows.Forms.ProgressBar()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.cmbCommentCategory = New System.Windows.Forms.ComboBox()
        Me.lblCommentCatrgory = New System.Windows.Forms.Label()
        Me.PnlHeader.SuspendLayout()
        Me.pnlESignature.SuspendLayout()
        Me.pnlWait.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlHeader
        '
        Me.PnlHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.PnlHeader.Controls.Add(Me.lblConnectionTitle)
        Me.PnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.PnlHeader.Name = "PnlHeader"
        Me.PnlHeader.Size = New System.Drawing.Size(362, 36)
        Me.PnlHeader.TabIndex = 6
        '
        'lblConnectionTitle
        '
        Me.lblConnectionTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblConnectionTitle.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblConnectionTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnectionTitle.ForeColor = System.Drawing.Color.White
        Me.lblConnectionTitle.Image = CType(resources.GetObject("lblConnectionTitle.Image"), System.Drawing.Image)
        Me.lblConnectionTitle.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblConnectionTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblConnectionTitle.Name = "lblConnectionTitle"
        Me.lblConnectionTitle.Size = New System.Drawing.Size(280, 36)
        Me.lblConnectionTitle.TabIndex = 3
        Me.lblConnectionTitle.Text = "USER AUTHENTICATION"
        Me.lblConnectionTitle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlESignature
        '
        Me.pnlESignature.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlESignature.Controls.Add(Me.cmbCommentCategory)
        Me.pnlESignature.Controls.Add(Me.lblCommentCatrgory)
        Me.pnlESignature.Controls.Add(Me.cmbDomainName)
        Me.pnlESignature.Controls.Add(Me.Label3)
        Me.pnlESignature.Controls.Add(Me.txtComment)
        Me.pnlESignature.Controls.Add(Me.lblComment)
        Me.pnlESignature.Controls.Add(Me.cmdClose)
        Me.pnlESignature.Controls.Add(Me.cmdValidateUser)
        Me.pnlESignature.Controls.Add(Me.Label2)
        Me.pnlESignature.Controls.Add(Me.Label1)
        Me.pnlESignature.Controls.Add(Me.txtUserPassword)
        Me.pnlESignature.Controls.Add(Me.txtUserName)
        Me.pnlESignature.Controls.Add(Me.PnlHeader)
        Me.pnlESignature.Controls.Add(Me.CheckedListBox1)
        Me.pnlESignature.Location = New System.Drawing.Point(2, 2)
        Me.pnlESignature.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlESignature.Name = "pnlESignature"
        Me.pnlESignature.Size = New System.Drawing.Size(364, 350)
        Me.pnlESignature.TabIndex = 0
        '
        'cmbDomainName
        '
        Me.cmbDomainName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbDomainName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDomainName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDomainName.FormattingEnabled = True
        Me.cmbDomainName.Location = New System.Drawing.Point(94, 50)
        Me.cmbDomainName.Name = "cmbDomainName"
        Me.cmbDomainName.Size = New System.Drawing.Size(258, 24)
        Me.cmbDomainName.TabIndex = 101
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(25, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 16)
        Me.Label3.TabIndex = 102
        Me.Label3.Text = "Log on to"
        '
        'txtComment
        '
        Me.txtComment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtComment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComment.Location = New System.Drawing.Point(94, 196)
        Me.txtComment.MaxLength = 500
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtComment.Size = New System.Drawing.Size(203, 86)
        Me.txtComment.TabIndex = 11
        '
        'lblComment
        '
        Me.lblComment.AutoSize = True
        Me.lblComment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComment.Location = New System.Drawing.Point(16, 200)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(72, 16)
        Me.lblComment.TabIndex = 16
        Me.lblComment.Text = "Comments"
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.Transparent
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdClose.FlatAppearance.BorderSize = 0
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.Black
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClose.Location = New System.Drawing.Point(200, 300)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(87, 39)
        Me.cmdClose.TabIndex = 14
        Me.cmdClose.Text = "Close"
        Me.cmdClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'cmdValidateUser
        '
        Me.cmdValidateUser.BackColor = System.Drawing.Color.Transparent
        Me.cmdValidateUser.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdValidateUser.FlatAppearance.BorderSize = 0
        Me.cmdValidateUser.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdValidateUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdValidateUser.ForeColor = System.Drawing.Color.Black
        Me.cmdValidateUser.Image = CType(resources.GetObject("cmdValidateUser.Image"), System.Drawing.Image)
        Me.cmdValidateUser.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdValidateUser.Location = New System.Drawing.Point(86, 298)
        Me.cmdValidateUser.Name = "cmdValidateUser"
        Me.cmdValidateUser.Size = New System.Drawing.Size(92, 39)
        Me.cmdValidateUser.TabIndex = 12
        Me.cmdValidateUser.Text = "e-Sign"
        Me.cmdValidateUser.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdValidateUser.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(17, 123)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 16)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Password*"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 16)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "User Name*"
        '
        'txtUserPassword
        '
        Me.txtUserPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUserPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserPassword.Location = New System.Drawing.Point(94, 128)
        Me.txtUserPassword.Name = "txtUserPassword"
        Me.txtUserPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserPassword.Size = New System.Drawing.Size(241, 22)
        Me.txtUserPassword.TabIndex = 10
        '
        'txtUserName
        '
        Me.txtUserName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserName.Location = New System.Drawing.Point(94, 90)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(241, 22)
        Me.txtUserName.TabIndex = 9
        '
        'pnlWait
        '
        Me.pnlWait.BackColor = System.Drawing.Color.Transparent
        Me.pnlWait.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlWait.Controls.Add(Me.Marque)
        Me.pnlWait.Controls.Add(Me.MessageLabel)
        Me.pnlWait.Location = New System.Drawing.Point(175, 344)
        Me.pnlWait.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlWait.Name = "pnlWait"
        Me.pnlWait.Size = New System.Drawing.Size(226, 69)
        Me.pnlWait.TabIndex = 2
        Me.pnlWait.Visible = False
        '
        'Marque
        '
        Me.Marque.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Marque.Location = New System.Drawing.Point(8, 50)
        Me.Marque.MarqueeAnimationSpeed = 1
        Me.Marque.Name = "Marque"
        Me.Marque.Size = New System.Drawing.Size(163, 12)
        Me.Marque.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.Marque.TabIndex = 5
        '
        'MessageLabel
        '
        Me.MessageLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MessageLabel.BackColor = System.Drawing.Color.Transparent
        Me.MessageLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MessageLabel.Location = New System.Drawing.Point(8, 15)
        Me.MessageLabel.Name = "MessageLabel"
        Me.MessageLabel.Size = New System.Drawing.Size(163, 23)
        Me.MessageLabel.TabIndex = 4
        Me.MessageLabel.Text = "Please wait ..."
        Me.MessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Timer1
        '
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(132, 347)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(120, 94)
        Me.CheckedListBox1.TabIndex = 103
        '
        'cmbCommentCategory
        '
        Me.cmbCommentCategory.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbCommentCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCommentCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCommentCategory.FormattingEnabled = True
        Me.cmbCommentCategory.Location = New System.Drawing.Point(94, 162)
        Me.cmbCommentCategory.Name = "cmbCommentCategory"
        Me.cmbCommentCategory.Size = New System.Drawing.Size(258, 24)
        Me.cmbCommentCategory.TabIndex = 104
        '
        'lblCommentCatrgory
        '
        Me.lblCommentCatrgory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCommentCatrgory.Location = New System.Drawing.Point(23, 154)
        Me.lblCommentCatrgory.Name = "lblCommentCatrgory"
        Me.lblCommentCatrgory.Size = New System.Drawing.Size(65, 32)
        Me.lblCommentCatrgory.TabIndex = 105
        Me.lblCommentCatrgory.Text = "Comment Category"
        '
        'ucESignature
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pnlWait)
        Me.Controls.Add(Me.pnlESignature)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "ucESignature"
        Me.Size = New System.Drawing.Size(375, 364)
        Me.PnlHeader.ResumeLayout(False)
        Me.pnlESignature.ResumeLayout(False)
        Me.pnlESignature.PerformLayout()
        Me.pnlWait.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlHeader As Panel
    Friend WithEvents lblConnectionTitle As Label
    Friend WithEvents pnlESignature As Panel
    Friend WithEvents txtComment As TextBox
    Friend WithEvents lblComment As Label
    Friend WithEvents cmdClose As Button
    Friend WithEvents cmdValidateUser As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtUserPassword As TextBox
    Friend WithEvents txtUserName As TextBox
    Friend WithEvents pnlWait As Panel
    Private WithEvents Marque As ProgressBar
    Public WithEvents MessageLabel As Label
    Friend WithEvents cmbDomainName As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Timer1 As Timer
    Friend WithEvents cmbCommentCategory As ComboBox
    Friend WithEvents lblCommentCatrgory As Label
    Friend WithEvents CheckedListBox1 As CheckedListBox
End Class
