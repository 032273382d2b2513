<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MDIParent1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIParent1))
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tmrActivationCount = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCheckActivation = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.tblMenu = New System.Windows.Forms.TableLayoutPanel()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.tblBottom = New System.Windows.Forms.TableLayoutPanel()
        Me.lblStatusUserName = New System.Windows.Forms.Label()
        Me.tblDashBoard = New System.Windows.Forms.TableLayoutPanel()
        Me.lblLicensed = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblProductCode = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblTagCount = New System.Windows.Forms.Label()
        Me.tblMenu.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tblBottom.SuspendLayout()
        Me.tblDashBoard.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "monitor-32.png")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "oSearch.ico")
        '
        'tmrActivationCount
        '
        Me.tmrActivationCount.Interval = 1000
        '
        'tmrCheckActivation
        '
        Me.tmrCheckActivation.Enabled = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.White
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.MenuStrip1.Location = New System.Drawing.Point(151, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(857, 59)
        Me.MenuStrip1.TabIndex = 17
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'tblMenu
        '
        Me.tblMenu.BackColor = System.Drawing.Color.White
        Me.tblMenu.ColumnCount = 2
        Me.tblMenu.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.tblMenu.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 85.0!))
        Me.tblMenu.Controls.Add(Me.picLogo, 0, 0)
        Me.tblMenu.Controls.Add(Me.MenuStrip1, 1, 0)
        Me.tblMenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.tblMenu.Location = New System.Drawing.Point(0, 0)
        Me.tblMenu.Margin = New System.Windows.Forms.Padding(2)
        Me.tblMenu.Name = "tblMenu"
        Me.tblMenu.RowCount = 1
        Me.tblMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblMenu.Size = New System.Drawing.Size(1008, 59)
        Me.tblMenu.TabIndex = 19
        '
        'picLogo
        '
        Me.picLogo.BackgroundImage = CType(resources.GetObject("picLogo.BackgroundImage"), System.Drawing.Image)
        Me.picLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picLogo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picLogo.Location = New System.Drawing.Point(2, 2)
        Me.picLogo.Margin = New System.Windows.Forms.Padding(2)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(147, 55)
        Me.picLogo.TabIndex = 0
        Me.picLogo.TabStop = False
        '
        'tblBottom
        '
        Me.tblBottom.ColumnCount = 2
        Me.tblBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblBottom.Controls.Add(Me.lblStatusUserName, 0, 0)
        Me.tblBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tblBottom.Location = New System.Drawing.Point(0, 433)
        Me.tblBottom.Margin = New System.Windows.Forms.Padding(2)
        Me.tblBottom.Name = "tblBottom"
        Me.tblBottom.RowCount = 1
        Me.tblBottom.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblBottom.Size = New System.Drawing.Size(1008, 20)
        Me.tblBottom.TabIndex = 20
        '
        'lblStatusUserName
        '
        Me.lblStatusUserName.AutoSize = True
        Me.lblStatusUserName.BackColor = System.Drawing.Color.Transparent
        Me.lblStatusUserName.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblStatusUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusUserName.ForeColor = System.Drawing.Color.Transparent
        Me.lblStatusUserName.Location = New System.Drawing.Point(2, 0)
        Me.lblStatusUserName.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblStatusUserName.Name = "lblStatusUserName"
        Me.lblStatusUserName.Size = New System.Drawing.Size(57, 20)
        Me.lblStatusUserName.TabIndex = 0
        Me.lblStatusUserName.Text = "Label1"
        '
        'tblDashBoard
        '
        Me.tblDashBoard.BackColor = System.Drawing.Color.Transparent
        Me.tblDashBoard.ColumnCount = 1
        Me.tblDashBoard.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblDashBoard.Controls.Add(Me.lblLicensed, 0, 1)
        Me.tblDashBoard.Controls.Add(Me.lblTitle, 0, 0)
        Me.tblDashBoard.Controls.Add(Me.Label1, 0, 2)
        Me.tblDashBoard.Controls.Add(Me.lblProductCode, 0, 3)
        Me.tblDashBoard.Controls.Add(Me.Label2, 0, 4)
        Me.tblDashBoard.Controls.Add(Me.lblTagCount, 0, 5)
        Me.tblDashBoard.Dock = System.Windows.Forms.DockStyle.Right
        Me.tblDashBoard.Location = New System.Drawing.Point(856, 59)
        Me.tblDashBoard.Margin = New System.Windows.Forms.Padding(2)
        Me.tblDashBoard.Name = "tblDashBoard"
        Me.tblDashBoard.RowCount = 7
        Me.tblDashBoard.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.tblDashBoard.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.tblDashBoard.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.tblDashBoard.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.tblDashBoard.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.tblDashBoard.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.tblDashBoard.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.tblDashBoard.Size = New System.Drawing.Size(152, 374)
        Me.tblDashBoard.TabIndex = 22
        '
        'lblLicensed
        '
        Me.lblLicensed.AutoSize = True
        Me.lblLicensed.BackColor = System.Drawing.Color.Transparent
        Me.lblLicensed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLicensed.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicensed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.lblLicensed.Location = New System.Drawing.Point(0, 37)
        Me.lblLicensed.Margin = New System.Windows.Forms.Padding(0)
        Me.lblLicensed.Name = "lblLicensed"
        Me.lblLicensed.Size = New System.Drawing.Size(152, 37)
        Me.lblLicensed.TabIndex = 1
        Me.lblLicensed.Text = "Unlicensed"
        Me.lblLicensed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(2, 0)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(148, 37)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Status"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(2, 74)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(148, 37)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Product Code"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblProductCode
        '
        Me.lblProductCode.AutoSize = True
        Me.lblProductCode.BackColor = System.Drawing.Color.Transparent
        Me.lblProductCode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblProductCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductCode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.lblProductCode.Location = New System.Drawing.Point(2, 111)
        Me.lblProductCode.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblProductCode.Name = "lblProductCode"
        Me.lblProductCode.Size = New System.Drawing.Size(148, 37)
        Me.lblProductCode.TabIndex = 3
        Me.lblProductCode.Text = "ZEL-00-00"
        Me.lblProductCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(2, 148)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(148, 37)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Tags Status"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTagCount
        '
        Me.lblTagCount.AutoSize = True
        Me.lblTagCount.BackColor = System.Drawing.Color.Transparent
        Me.lblTagCount.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTagCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTagCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.lblTagCount.Location = New System.Drawing.Point(2, 185)
        Me.lblTagCount.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTagCount.Name = "lblTagCount"
        Me.lblTagCount.Size = New System.Drawing.Size(148, 37)
        Me.lblTagCount.TabIndex = 5
        Me.lblTagCount.Text = "NA"
        Me.lblTagCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MDIParent1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(1008, 453)
        Me.Controls.Add(Me.tblDashBoard)
        Me.Controls.Add(Me.tblBottom)
        Me.Controls.Add(Me.tblMenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MaximizeBox = False
        Me.Name = "MDIParent1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " "
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tblMenu.ResumeLayout(False)
        Me.tblMenu.PerformLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tblBottom.ResumeLayout(False)
        Me.tblBottom.PerformLayout()
        Me.tblDashBoard.ResumeLayout(False)
        Me.tblDashBoard.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents mnuReports As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tmrActivationCount As System.Windows.Forms.Timer
    Friend WithEvents tmrCheckActivation As System.Windows.Forms.Timer
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents tblMenu As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents tblBottom As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblStatusUserName As System.Windows.Forms.Label
    Friend WithEvents tblDashBoard As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblLicensed As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblProductCode As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTagCount As System.Windows.Forms.Label
End Class
