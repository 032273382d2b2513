<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Other_Config
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Other_Config))
        Me.lblFormName = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblSourceId = New System.Windows.Forms.Label()
        Me.lblUAPort_DAServer = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSourceAlias = New System.Windows.Forms.TextBox()
        Me.cmdConnectivity = New System.Windows.Forms.Button()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.cmbSourceType = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlOPC = New System.Windows.Forms.Panel()
        Me.txtCustomQuery = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSourcePath = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdSourcePath = New System.Windows.Forms.Button()
        Me.txtSourceDatatable = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.txtRecordId = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        Me.pnlOPC.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblFormName
        '
        Me.lblFormName.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormName.Location = New System.Drawing.Point(8, 8)
        Me.lblFormName.Name = "lblFormName"
        Me.lblFormName.Size = New System.Drawing.Size(372, 57)
        Me.lblFormName.TabIndex = 0
        Me.lblFormName.Text = "Tag Path*"
        Me.lblFormName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblSourceId)
        Me.Panel1.Controls.Add(Me.lblUAPort_DAServer)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtSourceAlias)
        Me.Panel1.Controls.Add(Me.cmdConnectivity)
        Me.Panel1.Controls.Add(Me.txtPassword)
        Me.Panel1.Controls.Add(Me.cmbSourceType)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(3, 95)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(998, 65)
        Me.Panel1.TabIndex = 1
        '
        'lblSourceId
        '
        Me.lblSourceId.AutoSize = True
        Me.lblSourceId.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSourceId.Location = New System.Drawing.Point(658, 10)
        Me.lblSourceId.Name = "lblSourceId"
        Me.lblSourceId.Size = New System.Drawing.Size(67, 16)
        Me.lblSourceId.TabIndex = 98
        Me.lblSourceId.Text = "Source ID"
        Me.lblSourceId.Visible = False
        '
        'lblUAPort_DAServer
        '
        Me.lblUAPort_DAServer.AutoSize = True
        Me.lblUAPort_DAServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUAPort_DAServer.Location = New System.Drawing.Point(589, 42)
        Me.lblUAPort_DAServer.Name = "lblUAPort_DAServer"
        Me.lblUAPort_DAServer.Size = New System.Drawing.Size(68, 16)
        Me.lblUAPort_DAServer.TabIndex = 5
        Me.lblUAPort_DAServer.Text = "Password"
        '
        'Button1
        '
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(410, 38)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 23)
        Me.Button1.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.Button1, "SQL Alias Name for Reference")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(38, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Source Alias*"
        '
        'txtSourceAlias
        '
        Me.txtSourceAlias.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSourceAlias.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSourceAlias.Location = New System.Drawing.Point(131, 40)
        Me.txtSourceAlias.MaxLength = 25
        Me.txtSourceAlias.Name = "txtSourceAlias"
        Me.txtSourceAlias.Size = New System.Drawing.Size(273, 22)
        Me.txtSourceAlias.TabIndex = 3
        '
        'cmdConnectivity
        '
        Me.cmdConnectivity.BackColor = System.Drawing.Color.Transparent
        Me.cmdConnectivity.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdConnectivity.FlatAppearance.BorderSize = 0
        Me.cmdConnectivity.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdConnectivity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConnectivity.ForeColor = System.Drawing.Color.Black
        Me.cmdConnectivity.Image = CType(resources.GetObject("cmdConnectivity.Image"), System.Drawing.Image)
        Me.cmdConnectivity.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdConnectivity.Location = New System.Drawing.Point(326, 7)
        Me.cmdConnectivity.Name = "cmdConnectivity"
        Me.cmdConnectivity.Size = New System.Drawing.Size(201, 29)
        Me.cmdConnectivity.TabIndex = 1
        Me.cmdConnectivity.Text = "&Check Connectivity"
        Me.cmdConnectivity.UseVisualStyleBackColor = False
        '
        'txtPassword
        '
        Me.txtPassword.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.Location = New System.Drawing.Point(661, 39)
        Me.txtPassword.MaxLength = 100
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(222, 22)
        Me.txtPassword.TabIndex = 6
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'cmbSourceType
        '
        Me.cmbSourceType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbSourceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSourceType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSourceType.FormattingEnabled = True
        Me.cmbSourceType.Items.AddRange(New Object() {"MS ACCESS", "SQL LITE"})
        Me.cmbSourceType.Location = New System.Drawing.Point(131, 10)
        Me.cmbSourceType.Name = "cmbSourceType"
        Me.cmbSourceType.Size = New System.Drawing.Size(190, 24)
        Me.cmbSourceType.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(71, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Source"
        '
        'pnlOPC
        '
        Me.pnlOPC.Controls.Add(Me.txtCustomQuery)
        Me.pnlOPC.Controls.Add(Me.Label4)
        Me.pnlOPC.Controls.Add(Me.Label2)
        Me.pnlOPC.Controls.Add(Me.txtSourcePath)
        Me.pnlOPC.Controls.Add(Me.Label5)
        Me.pnlOPC.Controls.Add(Me.cmdSourcePath)
        Me.pnlOPC.Controls.Add(Me.txtSourceDatatable)
        Me.pnlOPC.Location = New System.Drawing.Point(3, 164)
        Me.pnlOPC.Name = "pnlOPC"
        Me.pnlOPC.Size = New System.Drawing.Size(987, 166)
        Me.pnlOPC.TabIndex = 2
        '
        'txtCustomQuery
        '
        Me.txtCustomQuery.BackColor = System.Drawing.SystemColors.Window
        Me.txtCustomQuery.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtCustomQuery.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCustomQuery.Location = New System.Drawing.Point(131, 97)
        Me.txtCustomQuery.MaxLength = 500000
        Me.txtCustomQuery.Multiline = True
        Me.txtCustomQuery.Name = "txtCustomQuery"
        Me.txtCustomQuery.Size = New System.Drawing.Size(752, 62)
        Me.txtCustomQuery.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(31, 101)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 16)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Custom Query"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Source Datatable"
        '
        'txtSourcePath
        '
        Me.txtSourcePath.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSourcePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSourcePath.Location = New System.Drawing.Point(131, 12)
        Me.txtSourcePath.MaxLength = 25
        Me.txtSourcePath.Multiline = True
        Me.txtSourcePath.Name = "txtSourcePath"
        Me.txtSourcePath.ReadOnly = True
        Me.txtSourcePath.Size = New System.Drawing.Size(345, 51)
        Me.txtSourcePath.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(41, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(86, 16)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Source Path*"
        '
        'cmdSourcePath
        '
        Me.cmdSourcePath.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdSourcePath.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSourcePath.FlatAppearance.BorderSize = 0
        Me.cmdSourcePath.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSourcePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSourcePath.Image = CType(resources.GetObject("cmdSourcePath.Image"), System.Drawing.Image)
        Me.cmdSourcePath.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSourcePath.Location = New System.Drawing.Point(482, 19)
        Me.cmdSourcePath.Name = "cmdSourcePath"
        Me.cmdSourcePath.Size = New System.Drawing.Size(165, 36)
        Me.cmdSourcePath.TabIndex = 2
        Me.cmdSourcePath.Tag = ""
        Me.cmdSourcePath.Text = "Browse Source"
        Me.cmdSourcePath.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSourcePath.UseVisualStyleBackColor = True
        '
        'txtSourceDatatable
        '
        Me.txtSourceDatatable.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSourceDatatable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSourceDatatable.Location = New System.Drawing.Point(131, 69)
        Me.txtSourceDatatable.MaxLength = 50
        Me.txtSourceDatatable.Name = "txtSourceDatatable"
        Me.txtSourceDatatable.Size = New System.Drawing.Size(345, 22)
        Me.txtSourceDatatable.TabIndex = 4
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'txtRecordId
        '
        Me.txtRecordId.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtRecordId.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRecordId.Location = New System.Drawing.Point(760, 22)
        Me.txtRecordId.MaxLength = 100
        Me.txtRecordId.Name = "txtRecordId"
        Me.txtRecordId.Size = New System.Drawing.Size(108, 22)
        Me.txtRecordId.TabIndex = 98
        Me.txtRecordId.UseSystemPasswordChar = True
        Me.txtRecordId.Visible = False
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(-149, 66)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(1296, 1)
        Me.Label21.TabIndex = 99
        Me.Label21.Text = "Label21"
        '
        'Other_Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(995, 335)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.txtRecordId)
        Me.Controls.Add(Me.lblFormName)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlOPC)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Other_Config"
        Me.Text = "Other_Config"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlOPC.ResumeLayout(False)
        Me.pnlOPC.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblFormName As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lblUAPort_DAServer As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents txtSourceAlias As TextBox
    Friend WithEvents cmdConnectivity As Button
    Friend WithEvents cmbSourceType As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents pnlOPC As Panel
    Friend WithEvents txtPassword As TextBox
    Friend WithEvents txtSourceDatatable As TextBox
    Friend WithEvents txtSourcePath As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cmdSourcePath As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents txtCustomQuery As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents txtRecordId As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents lblSourceId As Label
    Friend WithEvents ToolTip1 As ToolTip
End Class
