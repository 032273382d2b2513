<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Manage_User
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
        Me.lblFormName = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbUserGroup = New System.Windows.Forms.ComboBox()
        Me.grdAccess = New System.Windows.Forms.DataGridView()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblFormName
        '
        Me.lblFormName.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormName.Location = New System.Drawing.Point(12, 9)
        Me.lblFormName.Name = "lblFormName"
        Me.lblFormName.Size = New System.Drawing.Size(400, 57)
        Me.lblFormName.TabIndex = 0
        Me.lblFormName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Controls.Add(Me.lblFormName)
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(3, 72)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(1009, 1)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = ""
        Me.Label21.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.Label21)
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 92)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "User Group*"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Controls.Add(Me.Label1)
        '
        'cmbUserGroup
        '
        Me.cmbUserGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbUserGroup.Location = New System.Drawing.Point(140, 92)
        Me.cmbUserGroup.Name = "cmbUserGroup"
        Me.cmbUserGroup.Size = New System.Drawing.Size(300, 24)
        Me.cmbUserGroup.TabIndex = 3
        Me.cmbUserGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.cmbUserGroup)
        '
        'grdAccess
        '
        Me.grdAccess.Location = New System.Drawing.Point(12, 124)
        Me.grdAccess.Name = "grdAccess"
        Me.grdAccess.Size = New System.Drawing.Size(935, 340)
        Me.grdAccess.TabIndex = 4
        Me.grdAccess.AllowUserToAddRows = False
        Me.grdAccess.AllowUserToDeleteRows = False
        Me.grdAccess.RowHeadersVisible = False
        Me.Controls.Add(Me.grdAccess)
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUpdate.Location = New System.Drawing.Point(697, 470)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(120, 40)
        Me.cmdUpdate.TabIndex = 5
        Me.cmdUpdate.Text = "&Update"
        Me.Controls.Add(Me.cmdUpdate)
        '
        'cmdClose
        '
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.Location = New System.Drawing.Point(827, 470)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(120, 40)
        Me.cmdClose.TabIndex = 6
        Me.cmdClose.Text = "&Close"
        Me.Controls.Add(Me.cmdClose)
        '
        'Manage_User
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(962, 520)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Manage_User"
        Me.Text = "MANAGE USER"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblFormName As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbUserGroup As System.Windows.Forms.ComboBox
    Friend WithEvents grdAccess As System.Windows.Forms.DataGridView
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
