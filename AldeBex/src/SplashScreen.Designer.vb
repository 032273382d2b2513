<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SplashScreen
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
        Me.tmrDatabaseConnection = New System.Windows.Forms.Timer(Me.components)
        Me.tblVersion = New System.Windows.Forms.TableLayoutPanel()
        Me.File_Version = New System.Windows.Forms.Label()
        Me.Version = New System.Windows.Forms.Label()
        Me.tblMain = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlBg = New System.Windows.Forms.Panel()
        Me.tblVersion.SuspendLayout()
        Me.tblMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrDatabaseConnection
        '
        Me.tmrDatabaseConnection.Enabled = True
        Me.tmrDatabaseConnection.Interval = 3000
        '
        'tblVersion
        '
        Me.tblVersion.ColumnCount = 2
        Me.tblVersion.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblVersion.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblVersion.Controls.Add(Me.File_Version, 0, 0)
        Me.tblVersion.Controls.Add(Me.Version, 0, 0)
        Me.tblVersion.Location = New System.Drawing.Point(0, 288)
        Me.tblVersion.Margin = New System.Windows.Forms.Padding(0)
        Me.tblVersion.Name = "tblVersion"
        Me.tblVersion.RowCount = 1
        Me.tblVersion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblVersion.Size = New System.Drawing.Size(590, 33)
        Me.tblVersion.TabIndex = 0
        '
        'File_Version
        '
        Me.File_Version.BackColor = System.Drawing.Color.Transparent
        Me.File_Version.Dock = System.Windows.Forms.DockStyle.Fill
        Me.File_Version.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.File_Version.ForeColor = System.Drawing.Color.White
        Me.File_Version.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.File_Version.Location = New System.Drawing.Point(298, 0)
        Me.File_Version.Name = "File_Version"
        Me.File_Version.Size = New System.Drawing.Size(289, 33)
        Me.File_Version.TabIndex = 3
        Me.File_Version.Text = "File_Version"
        Me.File_Version.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Version
        '
        Me.Version.BackColor = System.Drawing.Color.Transparent
        Me.Version.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Version.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Version.ForeColor = System.Drawing.Color.White
        Me.Version.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Version.Location = New System.Drawing.Point(3, 0)
        Me.Version.Name = "Version"
        Me.Version.Size = New System.Drawing.Size(289, 33)
        Me.Version.TabIndex = 2
        Me.Version.Text = "Version"
        Me.Version.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tblMain
        '
        Me.tblMain.ColumnCount = 1
        Me.tblMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblMain.Controls.Add(Me.tblVersion, 0, 1)
        Me.tblMain.Controls.Add(Me.pnlBg, 0, 0)
        Me.tblMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblMain.Location = New System.Drawing.Point(0, 0)
        Me.tblMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tblMain.Name = "tblMain"
        Me.tblMain.RowCount = 2
        Me.tblMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 90.0!))
        Me.tblMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.tblMain.Size = New System.Drawing.Size(590, 321)
        Me.tblMain.TabIndex = 1
        '
        'pnlBg
        '
        Me.pnlBg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBg.Location = New System.Drawing.Point(3, 3)
        Me.pnlBg.Name = "pnlBg"
        Me.pnlBg.Size = New System.Drawing.Size(584, 282)
        Me.pnlBg.TabIndex = 1
        '
        'SplashScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(590, 321)
        Me.ControlBox = False
        Me.Controls.Add(Me.tblMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SplashScreen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.tblVersion.ResumeLayout(False)
        Me.tblMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tmrDatabaseConnection As Timer
    Friend WithEvents tblVersion As TableLayoutPanel
    Friend WithEvents File_Version As Label
    Friend WithEvents Version As Label
    Friend WithEvents tblMain As TableLayoutPanel
    Friend WithEvents pnlBg As Panel
End Class
