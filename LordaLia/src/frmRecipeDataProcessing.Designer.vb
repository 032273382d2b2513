<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRecipeDataProcessing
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRecipeDataProcessing))
        Me.lblFD = New System.Windows.Forms.Label()
        Me.lblTD = New System.Windows.Forms.Label()
        Me.dtpEndTime = New System.Windows.Forms.DateTimePicker()
        Me.dtpStartTime = New System.Windows.Forms.DateTimePicker()
        Me.lblBHN = New System.Windows.Forms.Label()
        Me.txtBachNo = New System.Windows.Forms.TextBox()
        Me.btnProcessData = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblFD
        '
        Me.lblFD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFD.ForeColor = System.Drawing.Color.Black
        Me.lblFD.Image = CType(resources.GetObject("lblFD.Image"), System.Drawing.Image)
        Me.lblFD.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFD.Location = New System.Drawing.Point(0, 10)
        Me.lblFD.Name = "lblFD"
        Me.lblFD.Size = New System.Drawing.Size(247, 30)
        Me.lblFD.TabIndex = 4
        Me.lblFD.Text = "Batch Start Date && Time"
        Me.lblFD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTD
        '
        Me.lblTD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTD.ForeColor = System.Drawing.Color.Black
        Me.lblTD.Image = CType(resources.GetObject("lblTD.Image"), System.Drawing.Image)
        Me.lblTD.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTD.Location = New System.Drawing.Point(0, 47)
        Me.lblTD.Name = "lblTD"
        Me.lblTD.Size = New System.Drawing.Size(247, 30)
        Me.lblTD.TabIndex = 5
        Me.lblTD.Text = "Batch End Date && Time"
        Me.lblTD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dtpEndTime
        '
        Me.dtpEndTime.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpEndTime.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dtpEndTime.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        Me.dtpEndTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEndTime.Location = New System.Drawing.Point(251, 50)
        Me.dtpEndTime.Name = "dtpEndTime"
        Me.dtpEndTime.Size = New System.Drawing.Size(193, 26)
        Me.dtpEndTime.TabIndex = 1
        '
        'dtpStartTime
        '
        Me.dtpStartTime.AllowDrop = True
        Me.dtpStartTime.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpStartTime.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dtpStartTime.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        Me.dtpStartTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStartTime.Location = New System.Drawing.Point(251, 12)
        Me.dtpStartTime.Name = "dtpStartTime"
        Me.dtpStartTime.Size = New System.Drawing.Size(193, 26)
        Me.dtpStartTime.TabIndex = 0
        '
        'lblBHN
        '
        Me.lblBHN.BackColor = System.Drawing.Color.Transparent
        Me.lblBHN.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBHN.ForeColor = System.Drawing.Color.Black
        Me.lblBHN.Image = CType(resources.GetObject("lblBHN.Image"), System.Drawing.Image)
        Me.lblBHN.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBHN.Location = New System.Drawing.Point(41, 85)
        Me.lblBHN.Name = "lblBHN"
        Me.lblBHN.Size = New System.Drawing.Size(206, 30)
        Me.lblBHN.TabIndex = 6
        Me.lblBHN.Text = "Batch No."
        Me.lblBHN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBachNo
        '
        Me.txtBachNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtBachNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBachNo.Location = New System.Drawing.Point(251, 87)
        Me.txtBachNo.MaxLength = 200
        Me.txtBachNo.Multiline = True
        Me.txtBachNo.Name = "txtBachNo"
        Me.txtBachNo.Size = New System.Drawing.Size(193, 26)
        Me.txtBachNo.TabIndex = 2
        '
        'btnProcessData
        '
        Me.btnProcessData.BackColor = System.Drawing.Color.Transparent
        Me.btnProcessData.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnProcessData.FlatAppearance.BorderSize = 0
        Me.btnProcessData.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnProcessData.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProcessData.ForeColor = System.Drawing.Color.Black
        Me.btnProcessData.Image = CType(resources.GetObject("btnProcessData.Image"), System.Drawing.Image)
        Me.btnProcessData.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProcessData.Location = New System.Drawing.Point(142, 135)
        Me.btnProcessData.Name = "btnProcessData"
        Me.btnProcessData.Size = New System.Drawing.Size(228, 35)
        Me.btnProcessData.TabIndex = 3
        Me.btnProcessData.Text = "Process &Recipe Data"
        Me.btnProcessData.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnProcessData.UseVisualStyleBackColor = False
        '
        'frmRecipeDataProcessing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(482, 195)
        Me.Controls.Add(Me.btnProcessData)
        Me.Controls.Add(Me.txtBachNo)
        Me.Controls.Add(Me.lblBHN)
        Me.Controls.Add(Me.lblFD)
        Me.Controls.Add(Me.lblTD)
        Me.Controls.Add(Me.dtpEndTime)
        Me.Controls.Add(Me.dtpStartTime)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRecipeDataProcessing"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Recipe Data Processing"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblFD As Label
    Friend WithEvents lblTD As Label
    Friend WithEvents dtpEndTime As DateTimePicker
    Friend WithEvents dtpStartTime As DateTimePicker
    Friend WithEvents lblBHN As Label
    Friend WithEvents txtBachNo As TextBox
    Friend WithEvents btnProcessData As Button
End Class
